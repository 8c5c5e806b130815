Public Class FormInserisci

    ''' <summary>
    ''' c is kept in index, which selects the slot in Form1.Espressioni and Form1.FunctionColor.
    ''' </summary>
    Public Sub New(ByVal c As Integer)


        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        index = c
    End Sub
    Private Sub OKIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKIns.Click

        'Viene aperta la finestra in cui l'utente inserisce l'espressione della funzione
        'Ogni volta che cliccera'  su qualsiasi pulsante di Form1 il programma controlla se
        'l'espressione abbia solo caratteri ammissibili anche se la si vuole modificare

        If EspressioneOk(TextBox1.Text, "x") = "OK" Then
            ' Outside edit mode nothing is stored in Form1.Espressioni. The expression stays in
            ' TextBox1 after Close.
            If Form1.ModBool = True Then
                'SE ho selezionato 'modifica' funziona
                'questo if chiude la parentesi di (se ho selezionato 'modifica' funziona
                Form1.Espressioni(index) = TextBox1.Text
                'poiche' flag e' messo a true
                'quando su Form1 si cliccava modifica
                Form1.ModBool = False
            End If
            ' Close does not leave the handler, so the statements after End If still run.
            Close()
        Else
            Beep()
            ' EspressioneOk is evaluated a second time just to get the message text.
            MsgBox(EspressioneOk(TextBox1.Text, "x"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' These lines run only when the check passed: the main window is put back in y=f(x) mode,
        ' while an invalid expression leaves it as it was and the dialog open.
        Form1.ParamFunzione = False
        Form1.DisegnaDerivata.Enabled = True
        Form1.Massimi.Enabled = True
        Form1.Intersezioni.Enabled = True
        Form1.CalcVal.Enabled = True
        Form1.FunzioniInserite.Visible = True
        Form1.XtBox.Visible = False
        Form1.XtLabel.Visible = False
        Form1.YtBox.Visible = False
        Form1.TminBox.Visible = False
        Form1.TmaxBox.Visible = False
        Form1.YtLabel.Visible = False
        Form1.TLabel.Visible = False
        Form1.Label1.Text = "Funzioni inserite"


    End Sub

    Private Sub NoIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoIns.Click
        ' Cancel empties the box before closing, whereas OK closes with the text still in place.
        TextBox1.Text = ""
        Close()

    End Sub


    Private Sub ColorMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorMod.Click
        ' Preloading the current colour makes the dialog open on it.
        ColoreFunzione.Color = FunzColor.BackColor
        If ColoreFunzione.ShowDialog = Windows.Forms.DialogResult.OK Then
            FunzColor.BackColor = ColoreFunzione.Color
        End If
        ' Il colore del grafico e' lo stesso del Box corrispondente
        If Not (Form1.FunctionColor Is Nothing) Then
            ' If the colour dialog was cancelled, ColoreFunzione.Color still holds the value
            ' copied from FunzColor above, so the current colour is written back unchanged. index
            ' must be a valid slot of FunctionColor.
            Form1.FunctionColor(index) = ColoreFunzione.Color
            FunzColor.BackColor = ColoreFunzione.Color
        Else
            Exit Sub
        End If
    End Sub


    Private Sub OKPamIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKPamIns.Click
        'Se anche solo un carattere e' errato, si esce e si manda messaggio di errore
        Dim esp As String
        Dim esp1 As String
        esp = ""
        ' Si attivi analisi x(b) e y(b) solo se entrambe non sono vuote. 
        If Not Xt.Text = "" And Not Yt.Text = "" Then
            esp = EspressioneOk(Xt.Text, "b")
            esp1 = EspressioneOk(Yt.Text, "b")
            If esp = "OK" And esp1 = "OK" Then

                ' PamInsFunction checks the range of b, then stores the result in Form1 and closes the
                ' dialog.
                PamInsFunction()


            Else
                Beep()
                If Not esp = "OK" And Not esp1 = "OK" Then
                    ' From here on esp holds both messages joined by a space, so every branch
                    ' below that shows esp shows both.
                    esp = esp & " " & esp1
                    ' Messages are told apart by their first character only. Any message starting
                    ' with "4" takes these branches.
                    If Microsoft.VisualBasic.Left(esp, 1) = "4" And _
                    Microsoft.VisualBasic.Left(esp1, 1) = "4" And _
                    Not Form1.EspresXt = "" And Not Form1.EspresYt = "" Then
                        MsgBox(esp, MsgBoxStyle.Exclamation)
                    ElseIf Not Microsoft.VisualBasic.Left(esp, 1) = "4" And _
                    Not Microsoft.VisualBasic.Left(esp1, 1) = "4" Then
                        MsgBox(esp, MsgBoxStyle.Exclamation)
                    ElseIf Not Microsoft.VisualBasic.Left(esp, 1) = "4" Then
                        MsgBox(esp, MsgBoxStyle.Exclamation)
                    Else : MsgBox(esp1, MsgBoxStyle.Exclamation)
                    End If
                    Exit Sub
                ElseIf Not esp = "OK" Then
                    If Not Microsoft.VisualBasic.Left(esp, 1) = "4" And Not Form1.EspresXt = "" Then
                        MsgBox(esp, MsgBoxStyle.Exclamation)
                    Else
                        MsgBox(esp, MsgBoxStyle.Exclamation)
                        'esco se il messaggio e' del tipo "sto cercando di modificare funzione
                        'ma ho lasciato xt vuoto"
                        Exit Sub
                    End If
                Else
                    If Not Microsoft.VisualBasic.Left(esp1, 1) = "4" And Not Form1.EspresYt = "" Then

                        MsgBox(esp1, MsgBoxStyle.Exclamation)
                    Else
                        MsgBox(esp1, MsgBoxStyle.Exclamation)
                        'esco se il messaggio e' del tipo "sto cercando di modificare funzione
                        'ma ho lasciato yt vuoto"
                        Exit Sub
                    End If
                End If
            End If
        Else
            MsgBox("Inserire entrambe x(b) e y(b)", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


    End Sub


    Private Sub PamInsFunction()
        'Le condizioni per l'ingresso non sono relative alla stringa optype,
        'perche' puo' essere tutto corretto, e quindi ho optype="", senza che tmin e tmax siano definiti
        If Not IsNumeric(tmin.Text) Or Not IsNumeric(tmax.Text) Then
            MsgBox("Estremi di variazione di b non validi", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Form1.EspresXt = Xt.Text
        Form1.EspresYt = Yt.Text
        ' CDbl follows the current culture, which is why the designer defaults use a decimal
        ' comma. Text that does not parse was stopped above, before Form1 was changed.
        Form1.tmin = CDbl(tmin.Text)
        Form1.tmax = CDbl(tmax.Text)
        Form1.ParamFunctionColor = FunzPamColor.BackColor
        Form1.ParamFunzione = True
        'Disabilita alcune toolbar, perche su funzioni parametriche non funzionano
        Form1.DisegnaDerivata.Enabled = False
        Form1.Massimi.Enabled = False
        Form1.Intersezioni.Enabled = False
        Form1.CalcVal.Enabled = False
        ' Only the parametric path touches VaiAParam and VaiAFunzioni. The y=f(x) path leaves them
        ' as they were.
        Form1.VaiAParam.Enabled = False
        Form1.VaiAFunzioni.Enabled = True
        'Visualizza elementi parametrici in Form
        Form1.FunzioniInserite.Visible = False
        Form1.XtBox.Visible = True
        Form1.XtLabel.Visible = True
        Form1.YtBox.Visible = True
        Form1.TminBox.Visible = True
        Form1.TmaxBox.Visible = True
        Form1.YtLabel.Visible = True
        Form1.TLabel.Visible = True
        'Visualizza espressione degli assi nel picturebox
        Form1.XtBox.Text = Xt.Text
        Form1.YtBox.Text = Yt.Text
        Form1.TminBox.Text = tmin.Text
        Form1.TmaxBox.Text = tmax.Text
        Form1.Label1.Text = "Funzione parametrica"
        Close()
    End Sub

    Private Sub NoPamIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoPamIns.Click
        Xt.Text = ""
        Yt.Text = ""
        Close()
    End Sub

    Private Sub ColorPamMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPamMod.Click

        ColoreFunzione.Color = FunzPamColor.BackColor
        If ColoreFunzione.ShowDialog = Windows.Forms.DialogResult.OK Then
            FunzPamColor.BackColor = ColoreFunzione.Color
        End If
        ' As with ColorMod, a cancelled dialog writes back the colour the label already had.
        Form1.ParamFunctionColor = ColoreFunzione.Color
        FunzPamColor.BackColor = ColoreFunzione.Color
    End Sub

    Private Sub FormInserisci_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Xt.Text = "" Then
            Xt.Text = Form1.EspresXt
        End If
        If Yt.Text = "" Then
            Yt.Text = Form1.EspresYt
        End If
        ' The range is always reloaded from Form1, replacing the designer defaults. CStr uses the
        ' same culture as the CDbl calls, so the text parses back to the same values. The axis
        ' boxes above are filled only when empty.
        tmax.Text = CStr(Form1.tmax)
        tmin.Text = CStr(Form1.tmin)
    End Sub

    ''' <summary>
    ''' Key events reach TabControl1 only while it has focus. With the cursor in a text box, Enter
    ''' and Escape do not arrive here.
    ''' </summary>
    Private Sub TabControl1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabControl1.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                'Same instructions as the NoIns_Click and NoPamIns_Click handlers
                If TabControl1.SelectedTab.Name = TabPage1.Name Then
                    TextBox1.Text = ""
                Else
                    Xt.Text = ""
                    Yt.Text = ""
                End If
                Me.Close()
                Return
            Case Keys.Enter
                ' The tab is identified by comparing names with TabPage1, so every other page is
                ' treated as the parametric one.
                If TabControl1.SelectedTab.Name = TabPage1.Name Then
                    'The following instructions are copied here from
                    'the OKIns_Click handler
                    If EspressioneOk(TextBox1.Text, "x") = "OK" Then
                        If Form1.ModBool = True Then
                            'SE ho selezionato 'modifica' funziona
                            'questo if chiude la parentesi di (se ho selezionato 'modifica' funziona
                            Form1.Espressioni(index) = TextBox1.Text
                            'poiche' flag e' messo a true
                            'quando su Form1 si cliccava modifica
                            Form1.ModBool = False
                        End If
                        Me.Close()
                    Else
                        Beep()
                        MsgBox(EspressioneOk(TextBox1.Text, "x"), MsgBoxStyle.Exclamation)
                        Return
                    End If
                    Form1.ParamFunzione = False
                    Form1.DisegnaDerivata.Enabled = True
                    Form1.Massimi.Enabled = True
                    Form1.Intersezioni.Enabled = True
                    Form1.CalcVal.Enabled = True
                    Form1.FunzioniInserite.Visible = True
                    Form1.XtBox.Visible = False
                    Form1.XtLabel.Visible = False
                    Form1.YtBox.Visible = False
                    Form1.TminBox.Visible = False
                    Form1.TmaxBox.Visible = False
                    Form1.YtLabel.Visible = False
                    Form1.TLabel.Visible = False
                    Form1.Label1.Text = "Funzioni inserite"
                Else
                    'The following instructions are copied here from
                    'the OKPamIns_Click handler
                    Dim esp As String
                    Dim esp1 As String
                    esp = ""
                    ' Si attivi analisi x(b) e y(b) solo se entrambe non sono vuote. 
                    If Not Xt.Text = "" And Not Yt.Text = "" Then
                        esp = EspressioneOk(Xt.Text, "b")
                        esp1 = EspressioneOk(Yt.Text, "b")
                        If esp = "OK" And esp1 = "OK" Then

                            PamInsFunction()


                        Else
                            Beep()
                            ' Unlike OKPamIns_Click, this copy has no Exit Sub. The Return after
                            ' the Select makes the result the same.
                            If Not esp = "OK" And Not esp1 = "OK" Then
                                esp = esp & " " & esp1
                                If Microsoft.VisualBasic.Left(esp, 1) = "4" And _
                                Microsoft.VisualBasic.Left(esp1, 1) = "4" And _
                                Not Form1.EspresXt = "" And Not Form1.EspresYt = "" Then
                                    MsgBox(esp, MsgBoxStyle.Exclamation)
                                ElseIf Not Microsoft.VisualBasic.Left(esp, 1) = "4" And _
                                Not Microsoft.VisualBasic.Left(esp1, 1) = "4" Then
                                    MsgBox(esp, MsgBoxStyle.Exclamation)
                                ElseIf Not Microsoft.VisualBasic.Left(esp, 1) = "4" Then
                                    MsgBox(esp, MsgBoxStyle.Exclamation)
                                Else : MsgBox(esp1, MsgBoxStyle.Exclamation)
                                End If
                            ElseIf Not esp = "OK" Then
                                If Not Microsoft.VisualBasic.Left(esp, 1) = "4" And Not Form1.EspresXt = "" Then
                                    MsgBox(esp, MsgBoxStyle.Exclamation)
                                Else
                                    MsgBox(esp, MsgBoxStyle.Exclamation)
                                End If
                            Else
                                If Not Microsoft.VisualBasic.Left(esp1, 1) = "4" And Not Form1.EspresYt = "" Then

                                    MsgBox(esp1, MsgBoxStyle.Exclamation)
                                Else
                                    MsgBox(esp1, MsgBoxStyle.Exclamation)

                                End If
                            End If
                        End If
                    Else
                        MsgBox("Inserire entrambe x(b) e y(b)", MsgBoxStyle.Exclamation)
                    End If
                End If
                Return

            Case Else
                Return
        End Select

    End Sub
End Class
