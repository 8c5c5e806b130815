Partial Class ValutaFunzioni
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

    Friend WithEvents ElencoFunzioni As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Calcola As System.Windows.Forms.Button
    Friend WithEvents Valore As System.Windows.Forms.TextBox
    Friend WithEvents ValoreCalcolato As System.Windows.Forms.TextBox
    Friend WithEvents Chiudi As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ElencoFunzioni = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Valore = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ValoreCalcolato = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Calcola = New System.Windows.Forms.Button
        Me.Chiudi = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ElencoFunzioni
        '
        Me.ElencoFunzioni.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ElencoFunzioni.ItemHeight = 15
        Me.ElencoFunzioni.Location = New System.Drawing.Point(32, 64)
        Me.ElencoFunzioni.Name = "ElencoFunzioni"
        Me.ElencoFunzioni.Size = New System.Drawing.Size(176, 154)
        Me.ElencoFunzioni.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selezionare funzione da valutare"
        '
        'Valore
        '
        Me.Valore.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Valore.Location = New System.Drawing.Point(408, 72)
        Me.Valore.Name = "Valore"
        Me.Valore.Size = New System.Drawing.Size(144, 22)
        Me.Valore.TabIndex = 2
        Me.Valore.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(224, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Inserire valore da calcolare"
        '
        'ValoreCalcolato
        '
        Me.ValoreCalcolato.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValoreCalcolato.ForeColor = System.Drawing.Color.Red
        Me.ValoreCalcolato.Location = New System.Drawing.Point(264, 176)
        Me.ValoreCalcolato.Name = "ValoreCalcolato"
        Me.ValoreCalcolato.Size = New System.Drawing.Size(240, 22)
        Me.ValoreCalcolato.TabIndex = 4
        Me.ValoreCalcolato.Text = ""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(264, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Valore calcolato"
        '
        'Calcola
        '
        Me.Calcola.Location = New System.Drawing.Point(320, 224)
        Me.Calcola.Name = "Calcola"
        Me.Calcola.Size = New System.Drawing.Size(80, 32)
        Me.Calcola.TabIndex = 6
        Me.Calcola.Text = "Calcola"
        '
        'Chiudi
        '
        Me.Chiudi.Location = New System.Drawing.Point(424, 224)
        Me.Chiudi.Name = "Chiudi"
        Me.Chiudi.Size = New System.Drawing.Size(80, 32)
        Me.Chiudi.TabIndex = 7
        Me.Chiudi.Text = "Chiudi"
        '
        'ValutaFunzioni
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 278)
        Me.Controls.Add(Me.Chiudi)
        Me.Controls.Add(Me.Calcola)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ValoreCalcolato)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Valore)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ElencoFunzioni)
        Me.Name = "ValutaFunzioni"
        Me.Text = "Valuta funzioni in punto"
        Me.ResumeLayout(False)

    End Sub

End Class
