<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInserisci
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue e' richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormInserisci))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.OKIns = New System.Windows.Forms.Button
        Me.NoIns = New System.Windows.Forms.Button
        Me.ColoreFunzione = New System.Windows.Forms.ColorDialog
        Me.FunzColor = New System.Windows.Forms.Label
        Me.ColorMod = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.tmax = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tmin = New System.Windows.Forms.TextBox
        Me.ColorPamMod = New System.Windows.Forms.Button
        Me.FunzPamColor = New System.Windows.Forms.Label
        Me.NoPamIns = New System.Windows.Forms.Button
        Me.OKPamIns = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Yt = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Xt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(91, 48)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(416, 24)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(47, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Inserisci la funzione di variabile x"
        '
        'OKIns
        '
        Me.OKIns.Font = New System.Drawing.Font("Comic Sans MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKIns.Location = New System.Drawing.Point(303, 152)
        Me.OKIns.Name = "OKIns"
        Me.OKIns.Size = New System.Drawing.Size(72, 32)
        Me.OKIns.TabIndex = 2
        Me.OKIns.Text = "OK"
        '
        'NoIns
        '
        Me.NoIns.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoIns.Font = New System.Drawing.Font("Comic Sans MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoIns.Location = New System.Drawing.Point(399, 152)
        Me.NoIns.Name = "NoIns"
        Me.NoIns.Size = New System.Drawing.Size(64, 32)
        Me.NoIns.TabIndex = 3
        Me.NoIns.Text = "Annulla"
        '
        'FunzColor
        '
        Me.FunzColor.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FunzColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FunzColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FunzColor.Location = New System.Drawing.Point(127, 104)
        Me.FunzColor.Name = "FunzColor"
        Me.FunzColor.Size = New System.Drawing.Size(40, 32)
        Me.FunzColor.TabIndex = 4
        '
        'ColorMod
        '
        Me.ColorMod.Font = New System.Drawing.Font("Comic Sans MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColorMod.Location = New System.Drawing.Point(51, 104)
        Me.ColorMod.Name = "ColorMod"
        Me.ColorMod.Size = New System.Drawing.Size(76, 32)
        Me.ColorMod.TabIndex = 5
        Me.ColorMod.Text = "Modifica colore"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Comic Sans MS", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 32)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "f(x) = "
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(634, 400)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.NoIns)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.ColorMod)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.FunzColor)
        Me.TabPage1.Controls.Add(Me.OKIns)
        Me.TabPage1.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(626, 368)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Forma classica y=f(x)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.tmax)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.tmin)
        Me.TabPage2.Controls.Add(Me.ColorPamMod)
        Me.TabPage2.Controls.Add(Me.FunzPamColor)
        Me.TabPage2.Controls.Add(Me.NoPamIns)
        Me.TabPage2.Controls.Add(Me.OKPamIns)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Yt)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Xt)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 28)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(626, 368)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Forma parametrica - x(b), y(b)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'tmax
        '
        Me.tmax.Location = New System.Drawing.Point(324, 164)
        Me.tmax.Name = "tmax"
        Me.tmax.Size = New System.Drawing.Size(49, 26)
        Me.tmax.TabIndex = 11
        Me.tmax.Text = "3,2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(54, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(192, 19)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Intervallo di variazione di t:"
        '
        'tmin
        '
        Me.tmin.Location = New System.Drawing.Point(249, 164)
        Me.tmin.Name = "tmin"
        Me.tmin.Size = New System.Drawing.Size(49, 26)
        Me.tmin.TabIndex = 9
        Me.tmin.Text = "-3,2"
        '
        'ColorPamMod
        '
        Me.ColorPamMod.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColorPamMod.Location = New System.Drawing.Point(84, 228)
        Me.ColorPamMod.Name = "ColorPamMod"
        Me.ColorPamMod.Size = New System.Drawing.Size(64, 32)
        Me.ColorPamMod.TabIndex = 8
        Me.ColorPamMod.Text = "Modifica colore"
        '
        'FunzPamColor
        '
        Me.FunzPamColor.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FunzPamColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FunzPamColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FunzPamColor.Location = New System.Drawing.Point(148, 228)
        Me.FunzPamColor.Name = "FunzPamColor"
        Me.FunzPamColor.Size = New System.Drawing.Size(40, 32)
        Me.FunzPamColor.TabIndex = 7
        '
        'NoPamIns
        '
        Me.NoPamIns.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoPamIns.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoPamIns.Location = New System.Drawing.Point(453, 292)
        Me.NoPamIns.Name = "NoPamIns"
        Me.NoPamIns.Size = New System.Drawing.Size(64, 32)
        Me.NoPamIns.TabIndex = 6
        Me.NoPamIns.Text = "Annulla"
        '
        'OKPamIns
        '
        Me.OKPamIns.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKPamIns.Location = New System.Drawing.Point(357, 292)
        Me.OKPamIns.Name = "OKPamIns"
        Me.OKPamIns.Size = New System.Drawing.Size(72, 32)
        Me.OKPamIns.TabIndex = 5
        Me.OKPamIns.Text = "OK"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(54, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 19)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "y(b) = "
        '
        'Yt
        '
        Me.Yt.Location = New System.Drawing.Point(106, 104)
        Me.Yt.Name = "Yt"
        Me.Yt.Size = New System.Drawing.Size(411, 26)
        Me.Yt.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(54, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 19)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "x(b) = "
        '
        'Xt
        '
        Me.Xt.Location = New System.Drawing.Point(106, 63)
        Me.Xt.Name = "Xt"
        Me.Xt.Size = New System.Drawing.Size(411, 26)
        Me.Xt.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(54, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(482, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Inserire le espressioni degli assi in funzione del parametro b"
        '
        'FormInserisci
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(642, 410)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormInserisci"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inserisci funzione"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public index As Integer
    Friend WithEvents OKIns As System.Windows.Forms.Button
    Friend WithEvents NoIns As System.Windows.Forms.Button
    Friend WithEvents ColoreFunzione As System.Windows.Forms.ColorDialog
    Friend WithEvents FunzColor As System.Windows.Forms.Label
    Friend WithEvents ColorMod As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Xt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Yt As System.Windows.Forms.TextBox
    Friend WithEvents ColorPamMod As System.Windows.Forms.Button
    Friend WithEvents FunzPamColor As System.Windows.Forms.Label
    Friend WithEvents NoPamIns As System.Windows.Forms.Button
    Friend WithEvents OKPamIns As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tmin As System.Windows.Forms.TextBox
    Friend WithEvents tmax As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
