Partial Class AboutBox
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    Friend WithEvents Titolo As System.Windows.Forms.Label
    Friend WithEvents Versione As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents Descrizione As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Titolo = New System.Windows.Forms.Label
        Me.Versione = New System.Windows.Forms.Label
        Me.Copyright = New System.Windows.Forms.Label
        Me.Descrizione = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Titolo
        '
        Me.Titolo.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Titolo.Location = New System.Drawing.Point(16, 16)
        Me.Titolo.Name = "Titolo"
        Me.Titolo.Size = New System.Drawing.Size(328, 24)
        Me.Titolo.TabIndex = 0
        '
        'Versione
        '
        Me.Versione.Location = New System.Drawing.Point(16, 48)
        Me.Versione.Name = "Versione"
        Me.Versione.Size = New System.Drawing.Size(328, 20)
        Me.Versione.TabIndex = 1
        '
        'Copyright
        '
        Me.Copyright.Location = New System.Drawing.Point(16, 72)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(328, 20)
        Me.Copyright.TabIndex = 2
        '
        'Descrizione
        '
        Me.Descrizione.Location = New System.Drawing.Point(16, 96)
        Me.Descrizione.Name = "Descrizione"
        Me.Descrizione.Size = New System.Drawing.Size(328, 40)
        Me.Descrizione.TabIndex = 3
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(264, 144)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(80, 32)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        '
        'AboutBox
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(360, 192)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Descrizione)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.Versione)
        Me.Controls.Add(Me.Titolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Informazioni su"
        Me.ResumeLayout(False)

    End Sub

End Class
