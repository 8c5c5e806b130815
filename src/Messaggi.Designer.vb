Partial Class Messaggi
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

    Friend WithEvents AvanzamentoCalcoli As System.Windows.Forms.ProgressBar
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AvanzamentoCalcoli = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'AvanzamentoCalcoli
        '
        Me.AvanzamentoCalcoli.Location = New System.Drawing.Point(16, 16)
        Me.AvanzamentoCalcoli.Name = "AvanzamentoCalcoli"
        Me.AvanzamentoCalcoli.Size = New System.Drawing.Size(320, 24)
        Me.AvanzamentoCalcoli.TabIndex = 0
        '
        'Messaggi
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 56)
        Me.ControlBox = False
        Me.Controls.Add(Me.AvanzamentoCalcoli)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Messaggi"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calcolo in corso..."
        Me.ResumeLayout(False)

    End Sub

End Class
