Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Avvia il programma una sola volta, come fa il suo avvio, e risponde alle finestre modali che il
''' codice apre, come farebbe l'utente.
''' </summary>
Module Programma
    Private Const Nascosti As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private avviato As Boolean
    ''' <summary>
    ''' Come si presentava il pannello appena avviato il programma (i test dopo lo cambiano).
    ''' </summary>
    Public ParametriciVisibiliAllAvvio As Integer, ElencoVisibileAllAvvio As Boolean

    ''' <summary>
    ''' La finestra principale: l'istanza predefinita Form1 che My.MyApplication.OnCreateMainForm
    ''' sceglie come MainForm e che l'avvio mostra.
    ''' </summary>
    Function Principale() As Form1
        If Not avviato Then
            avviato = True
            Dim app As New Global.Grafici_2D.My.MyApplication()
            GetType(Global.Grafici_2D.My.MyApplication).GetMethod("OnCreateMainForm", Nascosti).Invoke(app, Nothing)
            Dim finestra As Form = GetType(Global.Grafici_2D.My.MyApplication).GetProperty("MainForm", Nascosti).GetValue(app)
            finestra.Show()
            Application.DoEvents()
            Dim f = Global.Grafici_2D.My.MyProject.Forms.Form1
            ParametriciVisibiliAllAvvio = {f.XtLabel, f.XtBox, f.YtLabel, f.YtBox, f.TLabel, f.TminBox, f.TmaxBox}.Where(Function(c) c.Visible).Count()
            ElencoVisibileAllAvvio = f.FunzioniInserite.Visible
        End If
        Return Global.Grafici_2D.My.MyProject.Forms.Form1
    End Function

    ''' <summary>
    ''' Riporta il programma al modo y=f(x), senza funzioni e con i limiti -2..2 (pulsante Centra).
    ''' </summary>
    Function Pulita() As Form1
        Dim f = Principale()
        If Form1.ParamFunzione Then f.VaiAFunzioni.PerformClick()
        For i = 0 To f.FunzioniInserite.Items.Count - 1
            f.FunzioniInserite.SetItemChecked(i, True)
        Next
        f.Elimina.PerformClick()
        Form1.EspresXt = "" : Form1.EspresYt = ""
        Form1.GrigliaOn = False
        Messaggi(Sub() Premi(f.CentraAssi))
        Return f
    End Function

    ''' <summary>
    ''' Un clic su un pulsante della barra, per la stessa via di ToolBar.ButtonClick.
    ''' </summary>
    Sub Premi(ByVal pulsante As ToolBarButton)
        Evento(pulsante.Parent, "OnButtonClick", New ToolBarButtonClickEventArgs(pulsante))
    End Sub

    ''' <summary>
    ''' Fa scattare un evento del controllo per la via di Windows Forms (OnLostFocus, OnMouseDown, ...).
    ''' </summary>
    Sub Evento(ByVal controllo As Control, ByVal nome As String, ByVal argomenti As EventArgs)
        controllo.GetType().GetMethod(nome, Nascosti).Invoke(controllo, {argomenti})
    End Sub

    ''' <summary>
    ''' Alla prima finestra visibile di tipo T (anche una modale aperta dopo) esegue risposta.
    ''' </summary>
    Sub QuandoAperta(Of T As Form)(ByVal risposta As Action(Of T))
        Attendi(Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible), risposta)
    End Sub

    ''' <summary>
    ''' Quando il dialogo comune (file, colore, carattere, stampa) è aperto, esegue risposta.
    ''' </summary>
    Sub QuandoAperto(Of T As CommonDialog)(ByVal dialogo As T, ByVal risposta As Action(Of T))
        Attendi(Function()
                    Dim f As Form = GetType(CommonDialog).GetField("form", Nascosti).GetValue(dialogo)
                    Return If(f IsNot Nothing AndAlso f.Visible, dialogo, Nothing)
                End Function, risposta)
    End Sub

    Private Sub Attendi(Of T As Class)(ByVal cerca As Func(Of T), ByVal risposta As Action(Of T))
        Dim orologio As New Timer With {.Interval = 30}
        AddHandler orologio.Tick, Sub()
                                      Dim trovato = cerca()
                                      If trovato IsNot Nothing Then
                                          orologio.Dispose()
                                          risposta(trovato)
                                      End If
                                  End Sub
        orologio.Start()
    End Sub

    ''' <summary>
    ''' Il controllo interno di un dialogo di Mono (per esempio "okButton"), come lo vede l'utente.
    ''' </summary>
    Function Interno(Of T)(ByVal dialogo As Object, ByVal nome As String) As T
        Dim tipo = dialogo.GetType()
        While tipo.GetField(nome, Nascosti) Is Nothing
            tipo = tipo.BaseType
        End While
        Return DirectCast(tipo.GetField(nome, Nascosti).GetValue(dialogo), T)
    End Function

    ''' <summary>
    ''' Sceglie il colore nel dialogo dei colori e preme OK.
    ''' </summary>
    Sub RispondiColore(ByVal dialogo As ColorDialog, ByVal colore As Color)
        QuandoAperto(dialogo, Sub(d)
                                  Interno(Of Panel)(d, "selectedColorPanel").BackColor = colore
                                  Interno(Of Button)(d, "okButton").PerformClick()
                              End Sub)
    End Sub

    ''' <summary>
    ''' Scrive il nome del file, sceglie il tipo e preme il pulsante Salva/Apri del dialogo. Il dialogo
    ''' si apre in una cartella vuota, non in quella del file di prima: Mono si blocca se lo si chiude
    ''' mentre crea le anteprime delle immagini della cartella.
    ''' </summary>
    Sub RispondiFile(ByVal dialogo As FileDialog, ByVal percorso As String, Optional ByVal tipo As Integer = 1)
        dialogo.FileName = ""
        dialogo.InitialDirectory = IO.Path.GetDirectoryName(Temporaneo("vuota"))
        QuandoAperto(dialogo, Sub(d)
                                  Interno(Of ComboBox)(d, "fileTypeComboBox").SelectedIndex = tipo - 1
                                  Interno(Of ComboBox)(d, "fileNameComboBox").Text = percorso
                                  Interno(Of Button)(d, "openSaveButton").PerformClick()
                              End Sub)
    End Sub

    ''' <summary>
    ''' Un file in una cartella nuova e vuota: il dialogo di Mono si blocca creando le anteprime di
    ''' altre immagini della cartella.
    ''' </summary>
    Function Temporaneo(ByVal nome As String) As String
        Return IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName, nome)
    End Function

    Private ReadOnly TipoMessaggio As Type = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)

    ''' <summary>
    ''' Esegue azione rispondendo OK (o Sì) a ogni MsgBox che apre; ne restituisce i testi.
    ''' </summary>
    Function Messaggi(ByVal azione As Action) As List(Of String)
        Dim testi As New List(Of String)
        Dim esterni = raccolti
        raccolti = testi
        Dim orologio As New Timer With {.Interval = 30}
        AddHandler orologio.Tick, Sub()
                                      For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                          If f.GetType() Is TipoMessaggio AndAlso f.Visible Then
                                              raccolti.Add(CStr(TipoMessaggio.GetField("msgbox_text", Nascosti).GetValue(f)))
                                              DirectCast(f.AcceptButton, Button).PerformClick()
                                          End If
                                      Next
                                  End Sub
        orologio.Start()
        Try
            azione()
        Finally
            orologio.Dispose()
            raccolti = esterni
        End Try
        Return testi
    End Function

    ''' <summary>
    ''' I testi vanno al Messaggi più interno in corso.
    ''' </summary>
    Private raccolti As List(Of String)

    ''' <summary>
    ''' Aggiunge una funzione y=f(x) come l'utente: Aggiungi, testo nella prima scheda, OK.
    ''' </summary>
    Function Aggiungi(ByVal espressione As String) As List(Of String)
        Dim f = Principale()
        QuandoAperta(Of FormInserisci)(Sub(d)
                                           d.TextBox1.Text = espressione
                                           If espressione <> "" Then d.OKIns.PerformClick()
                                           If d.Visible Then d.NoIns.PerformClick()
                                       End Sub)
        Return Messaggi(Sub() f.Aggiungi.PerformClick())
    End Function

    ''' <summary>
    ''' Quanti pixel di ImmagineGrafico hanno il colore dato.
    ''' </summary>
    Function Pixel(ByVal colore As Color) As Integer
        Return PixelIn(colore, 0, 0, Form1.ImmagineGrafico.Width, Form1.ImmagineGrafico.Height)
    End Function

    ''' <summary>
    ''' Il valore di y(x) nella tabella che il programma ha calcolato per la funzione n.
    ''' </summary>
    Function Ordinata(ByVal n As Integer, ByVal x As Double) As Double
        Return Form1.Funzioni(n)(CInt((x - Form1.XlimMin) / Form1.Xrisol))
    End Function
End Module

''' <summary>
''' Coordinate del grafico in pixel di ImmagineGrafico, come le calcola Form1.
''' </summary>
Module Grafico
    Function Px(ByVal x As Double) As Integer
        Return CInt((x - Form1.XlimMin) * Form1.larghezza / (Form1.XlimMax - Form1.XlimMin))
    End Function

    Function Py(ByVal y As Double) As Integer
        Return CInt((y - Form1.YlimMax) * Form1.altezza / (Form1.YlimMin - Form1.YlimMax))
    End Function

    ''' <summary>
    ''' Quanti pixel del rettangolo di ImmagineGrafico (in pixel) soddisfano il criterio.
    ''' </summary>
    Function Conta(ByVal criterio As Func(Of Color, Boolean), ByVal x0 As Integer, ByVal y0 As Integer, ByVal larghezza As Integer, ByVal altezza As Integer) As Integer
        Dim n As Integer
        For x = Math.Max(0, x0) To Math.Min(Form1.ImmagineGrafico.Width - 1, x0 + larghezza - 1)
            For y = Math.Max(0, y0) To Math.Min(Form1.ImmagineGrafico.Height - 1, y0 + altezza - 1)
                If criterio(Form1.ImmagineGrafico.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function

    Function PixelIn(ByVal colore As Color, ByVal x0 As Integer, ByVal y0 As Integer, ByVal larghezza As Integer, ByVal altezza As Integer) As Integer
        Return Conta(Function(c) c.ToArgb() = colore.ToArgb(), x0, y0, larghezza, altezza)
    End Function

    ''' <summary>
    ''' Quanti pixel non bianchi (scritte, segni) ci sono nel rettangolo di ImmagineGrafico.
    ''' </summary>
    Function Scritti(ByVal x0 As Integer, ByVal y0 As Integer, ByVal larghezza As Integer, ByVal altezza As Integer) As Integer
        Return Conta(Function(c) c.ToArgb() <> Color.White.ToArgb(), x0, y0, larghezza, altezza)
    End Function

    ''' <summary>
    ''' Vero se vicino al punto (x; y) del grafico c'è un pixel del colore dato.
    ''' </summary>
    Function Passa(ByVal colore As Color, ByVal x As Double, ByVal y As Double) As Boolean
        Return PixelIn(colore, Px(x) - 2, Py(y) - 2, 5, 5) > 0
    End Function
End Module

''' <summary>
''' Osserva la finestra di avanzamento, che RicalcolaGrafico mostra e chiude senza cedere il controllo.
''' </summary>
Module Avanzamento
    ''' <summary>
    ''' Esegue azione e restituisce il massimo della barra di Messaggi vista aperta nel frattempo (0 se mai).
    ''' </summary>
    Function Visto(ByVal azione As Action) As Integer
        Dim massimo, fine As Integer
        Dim pronto As New Threading.ManualResetEventSlim()
        Dim osservatore As New Threading.Thread(Sub()
                                                    pronto.Set()
                                                    While Threading.Volatile.Read(fine) = 0
                                                        Try
                                                            For Each m In Application.OpenForms.OfType(Of Messaggi)()
                                                                massimo = Math.Max(massimo, m.AvanzamentoCalcoli.Maximum)
                                                            Next
                                                        Catch ex As Exception
                                                        End Try
                                                    End While
                                                End Sub)
        osservatore.Start()
        pronto.Wait()
        azione()
        Threading.Volatile.Write(fine, 1)
        osservatore.Join()
        Assert.Empty(Application.OpenForms.OfType(Of Messaggi))
        Return massimo
    End Function
End Module
