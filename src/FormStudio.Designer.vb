Partial Class FormStudio
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents PictureGrafico As System.Windows.Forms.PictureBox
    Friend WithEvents HScrollBarFunz As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBarFunz As System.Windows.Forms.VScrollBar
    Friend WithEvents MenuGrafico As System.Windows.Forms.ContextMenu
    Friend WithEvents OnScroll As System.Windows.Forms.MenuItem
    Friend WithEvents OffScroll As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTipGrafico As System.Windows.Forms.ToolTip
    Friend WithEvents GrigliaONOFF As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormStudio))
        Me.PictureGrafico = New System.Windows.Forms.PictureBox
        Me.HScrollBarFunz = New System.Windows.Forms.HScrollBar
        Me.VScrollBarFunz = New System.Windows.Forms.VScrollBar
        Me.MenuGrafico = New System.Windows.Forms.ContextMenu
        Me.OnScroll = New System.Windows.Forms.MenuItem
        Me.OffScroll = New System.Windows.Forms.MenuItem
        Me.GrigliaONOFF = New System.Windows.Forms.MenuItem
        Me.ToolTipGrafico = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'PictureGrafico
        '
        Me.PictureGrafico.BackColor = System.Drawing.Color.White
        Me.PictureGrafico.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureGrafico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureGrafico.Location = New System.Drawing.Point(0, 0)
        Me.PictureGrafico.Name = "PictureGrafico"
        Me.PictureGrafico.Size = New System.Drawing.Size(790, 350)
        Me.PictureGrafico.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureGrafico.TabIndex = 4
        Me.PictureGrafico.TabStop = False
        '
        'HScrollBarFunz
        '
        Me.HScrollBarFunz.Dock = System.Windows.Forms.DockStyle.Top
        Me.HScrollBarFunz.Location = New System.Drawing.Point(0, 0)
        Me.HScrollBarFunz.Maximum = 395
        Me.HScrollBarFunz.Minimum = -395
        Me.HScrollBarFunz.Name = "HScrollBarFunz"
        Me.HScrollBarFunz.Size = New System.Drawing.Size(790, 16)
        Me.HScrollBarFunz.TabIndex = 5
        Me.HScrollBarFunz.Visible = False
        '
        'VScrollBarFunz
        '
        Me.VScrollBarFunz.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBarFunz.Location = New System.Drawing.Point(774, 16)
        Me.VScrollBarFunz.Minimum = -100
        Me.VScrollBarFunz.Name = "VScrollBarFunz"
        Me.VScrollBarFunz.Size = New System.Drawing.Size(16, 334)
        Me.VScrollBarFunz.TabIndex = 6
        Me.VScrollBarFunz.Visible = False
        '
        'MenuGrafico
        '
        Me.MenuGrafico.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.OnScroll, Me.OffScroll, Me.GrigliaONOFF})
        '
        'OnScroll
        '
        Me.OnScroll.Index = 0
        Me.OnScroll.Text = "Attiva barre scorrimento grafico"
        '
        'OffScroll
        '
        Me.OffScroll.Index = 1
        Me.OffScroll.Text = "Disattiva barre scorrimento grafico"
        '
        'GrigliaONOFF
        '
        Me.GrigliaONOFF.Index = 2
        Me.GrigliaONOFF.Text = "Attiva/Disattiva griglia"
        '
        'FormStudio
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(790, 350)
        Me.ContextMenu = Me.MenuGrafico
        Me.Controls.Add(Me.VScrollBarFunz)
        Me.Controls.Add(Me.HScrollBarFunz)
        Me.Controls.Add(Me.PictureGrafico)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormStudio"
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
