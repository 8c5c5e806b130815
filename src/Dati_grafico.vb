''' <summary>
''' Lets the user edit the plot settings kept on Form1 (axis limits, x and y resolutions, axis, grid
''' and background colours, label font, grid on or off) and pushes them back to redraw the graph.
''' Load copies Form1's values into the controls and snapshots the colours, the resolution check box
''' and a private copy of the background bitmap. The LostFocus handlers check the limits through
''' VerificaIns and derive each resolution as the span divided by Form1's plot width or height.
''' Accetta writes limits, resolutions and the repainted background to Form1 and redraws; Fine
''' restores the snapshot and closes without writing to Form1.
''' </summary>
Public Class Dati_grafico
    ''' <summary>
    ''' Swatch colours read at Load, so Fine can undo any colour picked since.
    ''' </summary>
    Dim ColoreYDefault As Color, ColoreXDefault As Color, GridColorDefault As Color, ColoreSfondoDefault As Color
    ''' <summary>
    ''' Working copy of Form1.SfondoGrafico made at Load; ColoreSfondoGrafico_Click repaints it and
    ''' only Accetta hands it to Form1.
    ''' </summary>
    Dim immagine As Bitmap
    ''' <summary>
    ''' Resolution check box state at Load, restored by Fine.
    ''' </summary>
    Dim CheckBoxRisolState As Boolean

    ''' <summary>
    ''' Walks the text one character at a time with indice, rewriting espressione in place, and
    ''' returns "OK" or an error message. Because the parameter is ByRef, a text box property passed
    ''' in gets the rewritten text back. Only digits, separators, the operators * / + - ^ and e or E
    ''' are accepted. Any other character, including the empty string read from empty input, reaches
    ''' Case Else and returns "Espressione non valida". Example: "1.5e-3" passes and the box then
    ''' shows "1,5e-3".
    ''' </summary>
    Private Function VerificaIns(ByRef espressione As String) As String
        Dim parola As String, indice As Integer
        Dim car1 As String, car2 As String, NumChar As Integer, caratter As String
        Dim car As String = ""
        ' Outer spaces are trimmed here; inner ones are cut by the space case below.
        espressione = Trim(espressione)

        Dim ParoleExp As String, LenExp As Integer

        LenExp = Len(espressione)
        Do
            indice = indice + 1
            ' Left keeps the first indice characters and Right takes the last of them, so car is
            ' the character at 1-based position indice.
            car = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice), 1) ' si copia carattere per carattere verificando se è un tasto o TASTOLE
            Select Case car
                ' The space is cut out and indice steps back so the scan resumes before the shifted
                ' text.
                Case " "     'toglie gli spazi se ci sono
                    espressione = Microsoft.VisualBasic.Left(espressione, indice - 1) & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice) ' toglie gli spazi vuoti
                    indice = indice - 2
                ' A separator with a non-digit before it is removed and indice steps back, so the
                ' character after it is read next; a "." that stays is stored as ",".
                Case ".", ","
                    'visualizzazione del punto decimale nel testo
                    car1 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice - 1), 1)
                    ' car1 is the character before the separator and is empty at position 1, so a
                    ' leading separator is kept: ".5" becomes ",5", while "-.5" becomes "-5".
                    If car1 <> "" Then
                        If Not (Asc(car1) > 47 And Asc(car1) < 58) Then
                            espressione = Microsoft.VisualBasic.Left(espressione, indice - 1) & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice)
                            LenExp = Len(espressione)
                            indice = indice - 1
                        End If
                    End If
                    If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice), 1) = "." Then
                        espressione = Microsoft.VisualBasic.Left(espressione, indice - 1) & "," & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice)
                    End If
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"        'visualizzazione numeri
                    ' Past the last position Left returns the whole text, so at the end car1
                    ' repeats car and no "*" is added.
                    car1 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice + 1), 1)
                    ' A digit directly before "(" or x is an implied product: "2x" becomes "2*x";
                    ' indice skips the inserted "*".
                    If car1 = "(" Or car1 = "x" Or car1 = "X" Then
                        espressione = Microsoft.VisualBasic.Left(espressione, indice) & "*" & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice)
                        indice = indice + 1
                        LenExp = Len(espressione)
                    End If
                Case "*", "/", "+", "-", "^"
                    ' On the last character car1 is the operator itself, so a trailing + - * / is
                    ' reported as a doubled sequence and a trailing ^ is dropped.
                    car1 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice + 1), 1)
                    ' Any two of * / + - in a row are rejected, e.g. "3*-2".
                    If (car = "*" Or car = "/" Or car = "+" Or car = "-") And (car1 = "/" Or car1 = "*" Or car1 = "+" Or car1 = "-") Then
                        VerificaIns = "Espressione non valida (sequenza caratteri " & car & car1 & " non ammessa)"
                        Exit Function
                    ElseIf (car = "*" Or car = "/") And (indice = 1) Then
                        VerificaIns = "L'Espressione non può iniziare con  " & car
                        Exit Function
                    ElseIf car = car1 Then
                        espressione = Microsoft.VisualBasic.Left(espressione, indice - 1) & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice)
                        LenExp = Len(espressione)
                        indice = indice - 1
                    End If
                Case "e", "E"
                    car1 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice + 1), 1)
                    ' car1 is the character after the e and car2 the one before; a missing car2
                    ' becomes " " so Asc works on it and it counts as a non-digit.
                    car2 = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(espressione, indice - 1), 1)
                    If car2 = "" Then
                        car2 = " "
                    End If
                    ' With no digit before it, "e^2" becomes "exp(2)": everything after the "^" is
                    ' wrapped in brackets and indice moves onto the inserted "p".
                    If car1 = "^" And Not (Asc(car2) > 47 And Asc(car2) < 58) Then
                        espressione = Microsoft.VisualBasic.Left(espressione, indice) & "xp" & "(" & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice - 1) & ")"
                        indice = indice + 2
                        LenExp = Len(espressione)
                    ElseIf car1 = "^" Then
                        espressione = Microsoft.VisualBasic.Left(espressione, indice - 1) & "*" & "exp" & "(" & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice - 1) & ")"
                        indice = indice + 3
                        LenExp = Len(espressione)
                    Else
                        ' Collects the characters from the e up to and including the first "(", or
                        ' to the end of the text, to test for "exp(".
                        parola = Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice + 1)
                        ParoleExp = ""
                        NumChar = 0
                        Do
                            NumChar = NumChar + 1
                            caratter = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(parola, NumChar), 1)
                            ParoleExp = ParoleExp & caratter
                        Loop Until caratter = "(" Or NumChar = Len(espressione) + 1
                        ' "2exp(" becomes "2*exp("; indice 2 plus NumChar 4 minus 1 gives 5, the
                        ' "p", as in the branches above.
                        If (ParoleExp = "exp(" Or ParoleExp = "EXP(") And (Asc(car2) > 47 And Asc(car2) < 58) Then
                            espressione = Microsoft.VisualBasic.Left(espressione, indice - 1) & "*" & Microsoft.VisualBasic.Right(espressione, Len(espressione) - indice + 1)
                            indice = indice + NumChar - 1
                            LenExp = Len(espressione)
                        ElseIf ParoleExp = "exp(" Or ParoleExp = "EXP(" Then
                            ' With no digit before it, indice moves two places, onto the "p".
                            indice = indice + NumChar - 2
                        ElseIf Not (Asc(car1) > 47 And Asc(car1) < 58) And car1 <> "+" And car1 <> "-" Then
                            VerificaIns = "Espressione non valida"
                            Exit Function

                        ElseIf Not (Asc(car2) > 47 And Asc(car2) < 58) Then
                            VerificaIns = "Espressione non valida"
                            Exit Function
                        End If
                    End If
                Case Else
                    VerificaIns = "Espressione non valida"
                    Exit Function
            End Select
        Loop Until indice = LenExp Or LenExp = 0
        VerificaIns = "OK"
        If car = "" Then VerificaIns = "Nessun carattere inserito"
    End Function

    ''' <summary>
    ''' Resolutions are written to Form1 first, then the limits, but the limits only when the x span
    ''' is non-zero; equal x limits leave the dialog open. RicalcolaGrafico runs after the new
    ''' limits are stored, and the background is swapped before the graph is drawn. The graph is
    ''' drawn as parametric or not according to Form1.ParamFunzione. The text boxes are converted
    ''' implicitly to Form1's fields.
    ''' </summary>
    Private Sub Accetta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accetta.Click
        Form1.Yrisol = RisoluzioneY.Text
        Form1.Xrisol = RisoluzioneX.Text

        If Math.Abs(Xmax.Text - Xmin.Text) <> 0 Then
            Form1.XlimMin = Xmin.Text
            Form1.XlimMax = Xmax.Text
            Form1.YlimMax = Ymax.Text
            Form1.YlimMin = Ymin.Text
            Form1.RicalcolaGrafico(Form1.Espressioni)
            ' Form1 receives the working bitmap object itself; the next Load makes a fresh copy of
            ' it.
            Form1.SfondoGrafico = immagine
            If Form1.ParamFunzione Then
                Form1.DisegnaGraficiParam(Form1.EspresXt, Form1.EspresYt, Form1.tmin, Form1.tmax)
            Else
                Form1.DisegnaGrafici()
            End If
            Me.Close()
        Else
            MsgBox("Intervallo scelto troppo piccolo per rappresentare la funzione")
        End If
    End Sub

    ''' <summary>
    ''' The swatches and the resolution check box go back to their Load values, and the resolutions
    ''' are derived again if the box is checked. Nothing is written to Form1, so the repainted
    ''' bitmap and any typed limits are dropped. The grid setting, already written by
    ''' CheckBoxGriglia_Click, stays.
    ''' </summary>
    Private Sub Fine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fine.Click
        ColoreX.BackColor = ColoreXDefault
        ColoreY.BackColor = ColoreYDefault
        GridColor.BackColor = GridColorDefault
        SfondoGrafico.BackColor = ColoreSfondoDefault
        CheckBoxRisol.Checked = CheckBoxRisolState
        If CheckBoxRisol.Checked = True Then
            RisoluzioneY.Text = (Ymax.Text - Ymin.Text) / Form1.altezza
            RisoluzioneX.Text = (Xmax.Text - Xmin.Text) / Form1.larghezza
            RisoluzioneX.Enabled = False
            RisoluzioneY.Enabled = False
        Else
            RisoluzioneX.Enabled = True
            RisoluzioneY.Enabled = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' New Bitmap copies Form1's background, so repainting in ColoreSfondoGrafico_Click does not
    ''' touch Form1.SfondoGrafico until Accetta.
    ''' </summary>
    Private Sub Dati_grafico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RisoluzioneY.Text = Form1.Yrisol
        RisoluzioneX.Text = Form1.Xrisol
        Xmin.Text = Form1.XlimMin
        Xmax.Text = Form1.XlimMax
        Ymax.Text = Form1.YlimMax
        Ymin.Text = Form1.YlimMin
        AssiFont.Font = Carattere.Font
        ColoreXDefault = ColoreX.BackColor
        ColoreYDefault = ColoreY.BackColor
        GridColorDefault = GridColor.BackColor
        ColoreSfondoDefault = SfondoGrafico.BackColor
        immagine = New Bitmap(Form1.SfondoGrafico)
        CheckBoxRisolState = CheckBoxRisol.Checked
    End Sub

    ''' <summary>
    ''' Both fields go through VerificaIns, and And evaluates both calls, so both texts are
    ''' rewritten. The resolution is the span over Form1.larghezza whatever the check box says: Xmin
    ''' -10, Xmax 10 and larghezza 400 give 0.05. A zero span restores Form1.Xrisol; an invalid
    ''' entry restores both limits from Form1.
    ''' </summary>
    Private Sub Xmax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Xmax.LostFocus
        Dim Vin As Boolean = VerificaIns(Xmax.Text) = "OK" And VerificaIns(Xmin.Text) = "OK"
        If Vin Then
            RisoluzioneX.Text = (Xmax.Text - Xmin.Text) / Form1.larghezza
            If Math.Abs(Xmax.Text - Xmin.Text) = 0 Then
                RisoluzioneX.Text = Form1.Xrisol
                MsgBox("Intervallo scelto troppo piccolo per rappresentare la funzione")
            End If
        Else
            MsgBox("Valori massimo o minimi di x non validi")
            Xmax.Text = Form1.XlimMax
            Xmin.Text = Form1.XlimMin
        End If
    End Sub

    ''' <summary>
    ''' Same steps as Xmax_LostFocus, so leaving either field checks the pair.
    ''' </summary>
    Private Sub Xmin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Xmin.LostFocus
        Dim Vin As Boolean = VerificaIns(Xmax.Text) = "OK" And VerificaIns(Xmin.Text) = "OK"
        If Vin Then
            RisoluzioneX.Text = (Xmax.Text - Xmin.Text) / Form1.larghezza
            If Math.Abs(Xmax.Text - Xmin.Text) = 0 Then
                RisoluzioneX.Text = Form1.Xrisol
                MsgBox("Intervallo scelto troppo piccolo per rappresentare la funzione")
            End If
        Else
            MsgBox("Valori massimo o minimi di x non validi")
            Xmax.Text = Form1.XlimMax
            Xmin.Text = Form1.XlimMin
        End If
    End Sub

    ''' <summary>
    ''' Y counterpart of Xmax_LostFocus using Form1.altezza: Ymin 0, Ymax 5 and altezza 250 give
    ''' 0.02.
    ''' </summary>
    Private Sub Ymax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ymax.LostFocus
        Dim Vin As Boolean = VerificaIns(Ymax.Text) = "OK" And VerificaIns(Ymin.Text) = "OK"
        If Vin Then
            RisoluzioneY.Text = (Ymax.Text - Ymin.Text) / Form1.altezza
            If Math.Abs(Ymax.Text - Ymin.Text) = 0 Then
                RisoluzioneY.Text = Form1.Yrisol
                MsgBox("Intervallo scelto troppo piccolo per rappresentare la funzione")
            End If
        Else
            MsgBox("Valori massimo o minimo di y non validi")
            Ymax.Text = Form1.YlimMax
            Ymin.Text = Form1.YlimMin
        End If

    End Sub

    ''' <summary>
    ''' Same steps as Ymax_LostFocus.
    ''' </summary>
    Private Sub Ymin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ymin.LostFocus
        Dim Vin As Boolean = VerificaIns(Ymax.Text) = "OK" And VerificaIns(Ymin.Text) = "OK"
        If Vin Then
            RisoluzioneY.Text = (Ymax.Text - Ymin.Text) / Form1.altezza
            If Math.Abs(Ymax.Text - Ymin.Text) = 0 Then
                RisoluzioneY.Text = Form1.Yrisol
                MsgBox("Intervallo scelto troppo piccolo per rappresentare la funzione")
            End If
        Else
            MsgBox("Valori massimo o minimo di y non validi")
            Ymax.Text = Form1.YlimMax
            Ymin.Text = Form1.YlimMin
        End If
    End Sub

    ''' <summary>
    ''' AssiColor is shared by all the colour buttons and the dialog result is not checked; on
    ''' Cancel a ColorDialog keeps its Color, so the swatch takes the last colour picked with any of
    ''' the buttons.
    ''' </summary>
    Private Sub Xcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Xcolor.Click
        AssiColor.ShowDialog()
        ColoreX.BackColor = AssiColor.Color
    End Sub

    Private Sub Carattere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Carattere.Click
        ' The dialog result is not checked, so on Cancel the sample takes the font the dialog
        ' already held.
        EtichetteFont.ShowDialog()
        AssiFont.Font = EtichetteFont.Font
        AssiFont.Text = "Nuovo Carattere Impostato (0,56)"
    End Sub

    Private Sub Ycolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ycolor.Click
        AssiColor.ShowDialog()
        ColoreY.BackColor = AssiColor.Color
    End Sub

    ''' <summary>
    ''' Paints the whole working bitmap in the chosen colour, looping over Form1's background size,
    ''' which matches immagine since it was copied at Load. SetPixel runs once per pixel, 480,000
    ''' times for 800 by 600, hence the wait cursor.
    ''' </summary>
    Private Sub ColoreSfondoGrafico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColoreSfondoGrafico.Click
        Dim oldcursor As System.Windows.Forms.Cursor, CoorX As Integer, CoorY As Integer
        AssiColor.ShowDialog()
        SfondoGrafico.BackColor = AssiColor.Color
        oldcursor = Cursor
        Cursor = Cursors.WaitCursor
        For CoorX = 0 To Form1.SfondoGrafico.Width - 1
            For CoorY = 0 To Form1.SfondoGrafico.Height - 1
                immagine.SetPixel(CoorX, CoorY, AssiColor.Color)
            Next
        Next
        Me.Cursor = oldcursor
    End Sub

    ''' <summary>
    ''' Click is raised after the box toggles, so Checked is already the new state. When checked,
    ''' both resolutions come from the spans and the fields are locked. Any resolution whose size is
    ''' below 1e-7, such as 0 from equal limits, is then set to 1e-6 with a warning.
    ''' </summary>
    Private Sub CheckBoxRisol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxRisol.Click
        If CheckBoxRisol.Checked = True Then
            RisoluzioneY.Text = (Ymax.Text - Ymin.Text) / Form1.altezza
            RisoluzioneX.Text = (Xmax.Text - Xmin.Text) / Form1.larghezza
            RisoluzioneX.Enabled = False
            RisoluzioneY.Enabled = False
        Else
            RisoluzioneX.Enabled = True
            RisoluzioneY.Enabled = True
        End If

        If Math.Abs(CDbl(RisoluzioneX.Text)) < 0.0000001 Then
            RisoluzioneX.Text = 0.000001
            MsgBox("Risoluzione troppo bassa. Impostarne un'altra")
        End If

        If Math.Abs(CDbl(RisoluzioneY.Text)) < 0.0000001 Then
            RisoluzioneY.Text = 0.000001
            MsgBox("Risoluzione troppo bassa. Impostarne un'altra")
        End If

    End Sub

    Private Sub RisoluzioneX_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RisoluzioneX.LostFocus
        ' Non-numeric text falls back to Form1.Xrisol before CDbl reads it; then the same 1e-7
        ' floor as in CheckBoxRisol_Click applies.
        If Not IsNumeric(RisoluzioneX.Text) Then
            MsgBox("Risoluzione non valida")
            RisoluzioneX.Text = Form1.Xrisol
        End If
        If Math.Abs(CDbl(RisoluzioneX.Text)) < 0.0000001 Then
            RisoluzioneX.Text = 0.000001
            MsgBox("Risoluzione troppo bassa. Impostarne un'altra")
        End If
    End Sub

    Private Sub RisoluzioneY_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RisoluzioneY.LostFocus
        ' Same check as RisoluzioneX_LostFocus, falling back to Form1.Yrisol.
        If Not IsNumeric(RisoluzioneY.Text) Then
            MsgBox("Risoluzione non valida")
            RisoluzioneY.Text = Form1.Yrisol
        End If
        If Math.Abs(CDbl(RisoluzioneY.Text)) < 0.0000001 Then
            RisoluzioneY.Text = 0.000001
            MsgBox("Risoluzione troppo bassa. Impostarne un'altra")
        End If
    End Sub

    ''' <summary>
    ''' Form1.GrigliaOn is set at once, not at Accetta, so closing with Fine keeps the change.
    ''' </summary>
    Private Sub CheckBoxGriglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGriglia.Click
        If CheckBoxGriglia.Checked = True Then
            Form1.GrigliaOn = True
        Else
            Form1.GrigliaOn = False
        End If
    End Sub

    ''' <summary>
    ''' Same shared AssiColor dialog and Cancel behaviour as Xcolor_Click.
    ''' </summary>
    Private Sub GridColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridColorButton.Click
        AssiColor.ShowDialog()
        GridColor.BackColor = AssiColor.Color
    End Sub
End Class
