<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dati_grafico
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

    Friend WithEvents Accetta As System.Windows.Forms.Button
    Friend WithEvents Fine As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Xmax As System.Windows.Forms.TextBox
    Friend WithEvents Xmin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RisoluzioneX As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RisoluzioneY As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Ymax As System.Windows.Forms.TextBox
    Friend WithEvents Ymin As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AssiColor As System.Windows.Forms.ColorDialog
    Friend WithEvents IntervalliX As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents IntervalliY As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Xcolor As System.Windows.Forms.Button
    Friend WithEvents ColoreX As System.Windows.Forms.Label
    Friend WithEvents ColoreY As System.Windows.Forms.Label
    Friend WithEvents Ycolor As System.Windows.Forms.Button
    Friend WithEvents EtichetteFont As System.Windows.Forms.FontDialog
    Friend WithEvents Carattere As System.Windows.Forms.Button
    Friend WithEvents AssiFont As System.Windows.Forms.TextBox
    Friend WithEvents SfondoGrafico As System.Windows.Forms.Label
    Friend WithEvents ColoreSfondoGrafico As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxRisol As System.Windows.Forms.CheckBox
    Friend WithEvents GridColor As System.Windows.Forms.Label
    Friend WithEvents GridColorButton As System.Windows.Forms.Button
    Friend WithEvents CheckBoxGriglia As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Accetta = New System.Windows.Forms.Button()
        Me.Fine = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBoxRisol = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.RisoluzioneX = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Ymax = New System.Windows.Forms.TextBox()
        Me.Xmin = New System.Windows.Forms.TextBox()
        Me.Ymin = New System.Windows.Forms.TextBox()
        Me.RisoluzioneY = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Xmax = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GridColor = New System.Windows.Forms.Label()
        Me.GridColorButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBoxGriglia = New System.Windows.Forms.CheckBox()
        Me.SfondoGrafico = New System.Windows.Forms.Label()
        Me.ColoreSfondoGrafico = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.AssiFont = New System.Windows.Forms.TextBox()
        Me.Carattere = New System.Windows.Forms.Button()
        Me.ColoreY = New System.Windows.Forms.Label()
        Me.Ycolor = New System.Windows.Forms.Button()
        Me.ColoreX = New System.Windows.Forms.Label()
        Me.Xcolor = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.IntervalliY = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.IntervalliX = New System.Windows.Forms.TextBox()
        Me.AssiColor = New System.Windows.Forms.ColorDialog()
        Me.EtichetteFont = New System.Windows.Forms.FontDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Accetta
        '
        Me.Accetta.Location = New System.Drawing.Point(100, 288)
        Me.Accetta.Name = "Accetta"
        Me.Accetta.Size = New System.Drawing.Size(104, 40)
        Me.Accetta.TabIndex = 50
        Me.Accetta.Text = "OK"
        '
        'Fine
        '
        Me.Fine.Location = New System.Drawing.Point(252, 288)
        Me.Fine.Name = "Fine"
        Me.Fine.Size = New System.Drawing.Size(88, 40)
        Me.Fine.TabIndex = 51
        Me.Fine.Text = "Annulla"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(424, 264)
        Me.TabControl1.TabIndex = 52
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.CheckBoxRisol)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.RisoluzioneX)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Ymax)
        Me.TabPage1.Controls.Add(Me.Xmin)
        Me.TabPage1.Controls.Add(Me.Ymin)
        Me.TabPage1.Controls.Add(Me.RisoluzioneY)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Xmax)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(416, 238)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Limiti grafico"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(80, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(200, 16)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Utilizza risoluzione massima"
        '
        'CheckBoxRisol
        '
        Me.CheckBoxRisol.Checked = True
        Me.CheckBoxRisol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRisol.Location = New System.Drawing.Point(48, 128)
        Me.CheckBoxRisol.Name = "CheckBoxRisol"
        Me.CheckBoxRisol.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxRisol.TabIndex = 50
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(320, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 48)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "Risoluzione max possibile è 1E-18 "
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(32, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "RANGE:"
        '
        'RisoluzioneX
        '
        Me.RisoluzioneX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RisoluzioneX.Enabled = False
        Me.RisoluzioneX.Location = New System.Drawing.Point(136, 160)
        Me.RisoluzioneX.Name = "RisoluzioneX"
        Me.RisoluzioneX.Size = New System.Drawing.Size(176, 20)
        Me.RisoluzioneX.TabIndex = 47
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(96, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Y"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(40, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Risoluzione Y"
        '
        'Ymax
        '
        Me.Ymax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ymax.Location = New System.Drawing.Point(176, 64)
        Me.Ymax.Name = "Ymax"
        Me.Ymax.Size = New System.Drawing.Size(40, 20)
        Me.Ymax.TabIndex = 44
        Me.Ymax.Text = "2"
        '
        'Xmin
        '
        Me.Xmin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Xmin.Location = New System.Drawing.Point(120, 32)
        Me.Xmin.Name = "Xmin"
        Me.Xmin.Size = New System.Drawing.Size(40, 20)
        Me.Xmin.TabIndex = 38
        Me.Xmin.Text = "-2"
        '
        'Ymin
        '
        Me.Ymin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ymin.Location = New System.Drawing.Point(120, 64)
        Me.Ymin.Name = "Ymin"
        Me.Ymin.Size = New System.Drawing.Size(40, 20)
        Me.Ymin.TabIndex = 43
        Me.Ymin.Text = "-2"
        '
        'RisoluzioneY
        '
        Me.RisoluzioneY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RisoluzioneY.Enabled = False
        Me.RisoluzioneY.Location = New System.Drawing.Point(136, 192)
        Me.RisoluzioneY.Name = "RisoluzioneY"
        Me.RisoluzioneY.Size = New System.Drawing.Size(176, 20)
        Me.RisoluzioneY.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(96, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 16)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "X"
        '
        'Xmax
        '
        Me.Xmax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Xmax.Location = New System.Drawing.Point(176, 32)
        Me.Xmax.Name = "Xmax"
        Me.Xmax.Size = New System.Drawing.Size(40, 20)
        Me.Xmax.TabIndex = 40
        Me.Xmax.Text = "2"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(40, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Risoluzione X"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GridColor)
        Me.TabPage3.Controls.Add(Me.GridColorButton)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.CheckBoxGriglia)
        Me.TabPage3.Controls.Add(Me.SfondoGrafico)
        Me.TabPage3.Controls.Add(Me.ColoreSfondoGrafico)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(416, 238)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Sfondo"
        '
        'GridColor
        '
        Me.GridColor.BackColor = System.Drawing.Color.Black
        Me.GridColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GridColor.Location = New System.Drawing.Point(176, 99)
        Me.GridColor.Name = "GridColor"
        Me.GridColor.Size = New System.Drawing.Size(24, 24)
        Me.GridColor.TabIndex = 11
        '
        'GridColorButton
        '
        Me.GridColorButton.BackColor = System.Drawing.SystemColors.Control
        Me.GridColorButton.Location = New System.Drawing.Point(24, 99)
        Me.GridColorButton.Name = "GridColorButton"
        Me.GridColorButton.Size = New System.Drawing.Size(144, 24)
        Me.GridColorButton.TabIndex = 10
        Me.GridColorButton.Text = "Colore griglia"
        Me.GridColorButton.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(40, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Attiva griglia"
        '
        'CheckBoxGriglia
        '
        Me.CheckBoxGriglia.Location = New System.Drawing.Point(160, 80)
        Me.CheckBoxGriglia.Name = "CheckBoxGriglia"
        Me.CheckBoxGriglia.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxGriglia.TabIndex = 8
        '
        'SfondoGrafico
        '
        Me.SfondoGrafico.BackColor = System.Drawing.Color.White
        Me.SfondoGrafico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SfondoGrafico.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SfondoGrafico.Location = New System.Drawing.Point(176, 24)
        Me.SfondoGrafico.Name = "SfondoGrafico"
        Me.SfondoGrafico.Size = New System.Drawing.Size(24, 24)
        Me.SfondoGrafico.TabIndex = 7
        '
        'ColoreSfondoGrafico
        '
        Me.ColoreSfondoGrafico.BackColor = System.Drawing.SystemColors.Control
        Me.ColoreSfondoGrafico.Location = New System.Drawing.Point(24, 24)
        Me.ColoreSfondoGrafico.Name = "ColoreSfondoGrafico"
        Me.ColoreSfondoGrafico.Size = New System.Drawing.Size(144, 24)
        Me.ColoreSfondoGrafico.TabIndex = 6
        Me.ColoreSfondoGrafico.Text = "Colore Sfondo grafico"
        Me.ColoreSfondoGrafico.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.AllowDrop = True
        Me.TabPage2.Controls.Add(Me.AssiFont)
        Me.TabPage2.Controls.Add(Me.Carattere)
        Me.TabPage2.Controls.Add(Me.ColoreY)
        Me.TabPage2.Controls.Add(Me.Ycolor)
        Me.TabPage2.Controls.Add(Me.ColoreX)
        Me.TabPage2.Controls.Add(Me.Xcolor)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.IntervalliY)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.IntervalliX)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(416, 238)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Assi"
        '
        'AssiFont
        '
        Me.AssiFont.BackColor = System.Drawing.SystemColors.Control
        Me.AssiFont.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AssiFont.Location = New System.Drawing.Point(144, 72)
        Me.AssiFont.Name = "AssiFont"
        Me.AssiFont.Size = New System.Drawing.Size(176, 13)
        Me.AssiFont.TabIndex = 9
        Me.AssiFont.Text = "Carattere impostato (esempio 0,56)"
        '
        'Carattere
        '
        Me.Carattere.Location = New System.Drawing.Point(24, 64)
        Me.Carattere.Name = "Carattere"
        Me.Carattere.Size = New System.Drawing.Size(112, 40)
        Me.Carattere.TabIndex = 8
        Me.Carattere.Text = "Imposta carattere assi"
        '
        'ColoreY
        '
        Me.ColoreY.BackColor = System.Drawing.SystemColors.ControlText
        Me.ColoreY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColoreY.Location = New System.Drawing.Point(328, 176)
        Me.ColoreY.Name = "ColoreY"
        Me.ColoreY.Size = New System.Drawing.Size(24, 24)
        Me.ColoreY.TabIndex = 7
        '
        'Ycolor
        '
        Me.Ycolor.BackColor = System.Drawing.SystemColors.Control
        Me.Ycolor.Location = New System.Drawing.Point(240, 176)
        Me.Ycolor.Name = "Ycolor"
        Me.Ycolor.Size = New System.Drawing.Size(88, 24)
        Me.Ycolor.TabIndex = 6
        Me.Ycolor.Text = "Colore asse Y"
        Me.Ycolor.UseVisualStyleBackColor = False
        '
        'ColoreX
        '
        Me.ColoreX.BackColor = System.Drawing.SystemColors.ControlText
        Me.ColoreX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColoreX.Location = New System.Drawing.Point(328, 136)
        Me.ColoreX.Name = "ColoreX"
        Me.ColoreX.Size = New System.Drawing.Size(24, 24)
        Me.ColoreX.TabIndex = 5
        '
        'Xcolor
        '
        Me.Xcolor.BackColor = System.Drawing.SystemColors.Control
        Me.Xcolor.Location = New System.Drawing.Point(240, 136)
        Me.Xcolor.Name = "Xcolor"
        Me.Xcolor.Size = New System.Drawing.Size(88, 24)
        Me.Xcolor.TabIndex = 4
        Me.Xcolor.Text = "Colore asse X"
        Me.Xcolor.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Intervalli asse Y"
        '
        'IntervalliY
        '
        Me.IntervalliY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IntervalliY.Location = New System.Drawing.Point(128, 176)
        Me.IntervalliY.Name = "IntervalliY"
        Me.IntervalliY.Size = New System.Drawing.Size(56, 20)
        Me.IntervalliY.TabIndex = 2
        Me.IntervalliY.Text = "10"
        Me.IntervalliY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Intervalli asse X"
        '
        'IntervalliX
        '
        Me.IntervalliX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IntervalliX.Location = New System.Drawing.Point(128, 136)
        Me.IntervalliX.Name = "IntervalliX"
        Me.IntervalliX.Size = New System.Drawing.Size(56, 20)
        Me.IntervalliX.TabIndex = 0
        Me.IntervalliX.Text = "10"
        Me.IntervalliX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dati_grafico
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 342)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Fine)
        Me.Controls.Add(Me.Accetta)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dati_grafico"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dati grafico"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
