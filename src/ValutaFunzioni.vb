''' <summary>
''' Form that evaluates the function picked from ElencoFunzioni at the typed value: CalcolaOrdinata
''' first turns the typed text into a Double, then evaluates the function's text at that Double, and
''' the result goes into ValoreCalcolato.
''' </summary>
Public Class ValutaFunzioni

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calcola.Click
        'verifica correttezza dati di ingresso
        If ElencoFunzioni.SelectedItem Is Nothing Then
            MsgBox("Nessuna funzione selezionata", , "Avviso")
            Exit Sub
        End If

        ' This must come before the Asc test, since Asc raises an error on an empty string.
        If Valore.Text = "" Then
            MsgBox("Nessuna valore inserito", , "Avviso")
            Exit Sub
        End If

        'Se il dato di ingresso è tra (, ), +, -, *, /, .,nulla, 0.....9 MsgBox ("Inserire un valore numerico")
        If Asc(Valore.Text) > 41 And Asc(Valore.Text) < 58 Then
            Dim valoresecondario As Double
            ' Asc reads only the first character, so "-2.5" passes (code 45) while "x" (code 120)
            ' gets the warning.
            valoresecondario = CalcolaOrdinata(Valore.Text, 1, 1)
            ValoreCalcolato.Text = CalcolaOrdinata(ElencoFunzioni.SelectedItem, valoresecondario, 1)
        Else
            MsgBox("Inserire un valore numerico", , "Avviso")
        End If
    End Sub

    Private Sub Chiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub
End Class
