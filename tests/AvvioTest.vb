''' <summary>
''' Checks the program's state right after start-up here, and the File, Finestre and ? menus in
''' FinestreTest. Principale starts the application once through MyApplication's own startup and
''' records how the panel looked, so the initial layout can be checked even if other tests ran
''' first. The window tests rely on Form1.FinestraGrafico being an MDI child of the main form, which
''' Nuovo and FinestraStudio either bring back or rebuild after it is closed. The language test
''' switches the labels and puts the installed culture back in a Finally.
''' </summary>
Public Class AvvioTest

    <Fact>
    Sub AvvioMostraFinestraPrincipaleMenuGraficoEtichetteItaliane()
        Dim f = Principale()
        Assert.True(f.Visible)
        Assert.True(f.IsMdiContainer)
        ' Reads the top-level menu captions in order from the classic MainMenu.
        Assert.Equal({"File", "Analisi grafica", "Finestre", "?"}, f.Menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text).ToArray())
        Assert.Same(f, Form1.FinestraGrafico.MdiParent)
        Assert.True(Form1.FinestraGrafico.Visible)
        Assert.Equal("Grafici funzioni in elenco", Form1.FinestraGrafico.Text)
        Assert.Equal("Aggiungi", f.Aggiungi.Text)
        Assert.Equal("Rimuovi", f.Elimina.Text)
        Assert.Equal("Estremi di variazione di b", f.TLabel.Text)
        Assert.Equal("Disegna derivate", f.DisegnaDerivata.Text)
        Assert.Equal("Attiva barre scorrimento grafico", Form1.FinestraGrafico.OnScroll.Text)
        Assert.StartsWith("Grafici 2D ver. 1.0.0.0", f.Text)
        ' Captured by Principale at start-up: no parametric field is visible and the function list
        ' is shown.
        Assert.Equal(0, ParametriciVisibiliAllAvvio)
        Assert.True(ElencoVisibileAllAvvio)
        Assert.Equal(9, f.ToolBar1.Buttons.Count)
        Assert.Same(f.IconePulsanti, f.ToolBar1.ImageList)
        Assert.Equal(10, f.IconePulsanti.Images.Count)
        ' Button i uses image i, for i from 0 to 8.
        Assert.Equal(Enumerable.Range(0, 9), f.ToolBar1.Buttons.Cast(Of ToolBarButton).Select(Function(b) b.ImageIndex))
    End Sub
End Class

''' <summary>
''' Menu Finestre e ?, File > Nuovo ed Esci, lingue delle etichette.
''' </summary>
Public Class FinestreTest

    <Fact>
    Sub NuovoEFinestreRiportanoAvantiERidisegnanoIlGrafico()
        Dim f = Pulita()
        Aggiungi("x")
        Dim grafico = Form1.FinestraGrafico
        f.Nuovo.PerformClick()
        ' Nuovo reuses an open graph window instead of replacing it.
        Assert.Same(grafico, Form1.FinestraGrafico)
        Assert.True(grafico.Visible)
        grafico.Hide()
        ' Dropping the image lets the next asserts show that FinestraStudio drew a new one.
        Form1.ImmagineGrafico = Nothing
        Assert.Empty(Messaggi(Sub() f.FinestraStudio.PerformClick()))
        ' Visibility is read before Show, so only FinestraStudio can have made it true.
        Dim visibile = grafico.Visible
        grafico.Show()
        Assert.True(visibile)
        Assert.Same(grafico, f.ActiveMdiChild)
        Assert.Same(Form1.ImmagineGrafico, grafico.PictureGrafico.Image)
        Assert.True(Passa(Form1.FunctionColor(0), 1, 1))
    End Sub

    <Fact>
    Sub GraficoChiusoNuovoEFinestreLoRifanno()
        Dim f = Pulita()
        Aggiungi("x")
        Dim chiusa = Form1.FinestraGrafico
        ' Close disposes the window, so Nuovo must build a new instance.
        chiusa.Close()
        f.Nuovo.PerformClick()
        Assert.NotSame(chiusa, Form1.FinestraGrafico)
        Assert.True(Form1.FinestraGrafico.Visible)
        Form1.FinestraGrafico.Close()
        Assert.Empty(Messaggi(Sub() f.FinestraStudio.PerformClick()))
        ' FinestraStudio also rebuilds a closed window, as a visible MDI child showing the redrawn
        ' image.
        Assert.True(Form1.FinestraGrafico.Visible And Not Form1.FinestraGrafico.IsDisposed)
        Assert.Same(f, Form1.FinestraGrafico.MdiParent)
        Assert.Same(Form1.ImmagineGrafico, Form1.FinestraGrafico.PictureGrafico.Image)
        Assert.True(Passa(Form1.FunctionColor(0), 1, 1))
    End Sub

    <Fact>
    Sub InformazioniSuMostraTitoloEVersione()
        Dim f = Principale()
        f.About.PerformClick()
        ' The About form opens modeless, so it can be found right after the click.
        Dim info = Application.OpenForms.OfType(Of AboutBox).Single()
        Assert.Equal("Grafici 2D", info.Titolo.Text)
        Assert.Equal("Versione 1.0.0.0", info.Versione.Text)
        Assert.StartsWith("Copyright", info.Copyright.Text)
        info.OKButton.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of AboutBox))
    End Sub

    <Fact>
    Sub AiutoApreLaGuidaCopiataAccantoAlProgramma()
        Dim f = Principale()
        ' HelpNamespace is a relative name, resolved against the base directory where the help
        ' file is copied.
        Dim guida = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f.HelpGrafici.HelpNamespace)
        Assert.Contains("Intersezioni con gli assi", IO.File.ReadAllText(guida))
        Assert.True(f.HelpGrafici.GetShowHelp(f))
        ' Asking for help produces exactly one message box, whose text quotes the help file name
        ' as a command line.
        Dim avviso = Assert.Single(Messaggi(Sub() f.Guida.PerformClick()))
        Assert.Contains("CommandLine='""" & f.HelpGrafici.HelpNamespace & """'", avviso)
    End Sub

    <Fact>
    Sub EsciChiudeLaFinestraPrincipale()
        Dim f = Principale()
        Dim chiusura As CloseReason = CloseReason.None
        ' Records why the form is closing and cancels the close, so Esci can be observed without
        ' shutting the main window that later tests still need.
        Dim trattieni As FormClosingEventHandler = Sub(s, e)
                                                       chiusura = e.CloseReason
                                                       e.Cancel = True
                                                   End Sub
        AddHandler f.FormClosing, trattieni
        f.Esci.PerformClick()
        ' The handler is removed before the asserts, so a failed assert cannot leave the main form
        ' unable to close.
        RemoveHandler f.FormClosing, trattieni
        Assert.NotEqual(CloseReason.None, chiusura)
        Assert.True(f.Visible And Form1.FinestraGrafico.Visible)
    End Sub

    <Fact>
    Sub EtichetteInSpagnoloEInInglese()
        Dim f = Pulita()
        Dim titolo = f.Text
        Try
            ' Each case holds the culture name, then the expected captions for Analisi, Aggiungi,
            ' the insert dialog title, the first settings tab and the scroll option.
            For Each caso In {({"es-ES", "Estudio gráfico", "Agrega", "Introduce una función", "Limités del gráfico", "Activar barras para correr el grafico"}),
                              ({"en-US", "Graphical Analysis", "Add", "Insert function", "Limits of the graph", "Graph scroll bar ON"})}
                ' AggiornaLingua takes the culture's English name, for example Spanish (Spain) for
                ' es-ES.
                AggiornaLingua(New Globalization.CultureInfo(caso(0)).EnglishName)
                CaricaEtichetteForm1()
                CaricaEtichetteDATIGRAFICO(Form1.FinestraDatiGrafico)
                CaricaEtichetteFormStudio(Form1.FinestraGrafico)
                Assert.Equal({caso(1), caso(2)}, {f.Analisi.Text, f.Aggiungi.Text})
                Dim inserisci = ""
                ' The queued answer reads the dialog title, then cancels the dialog.
                QuandoAperta(Of FormInserisci)(Sub(d)
                                                   inserisci = d.Text
                                                   d.NoIns.PerformClick()
                                               End Sub)
                f.Aggiungi.PerformClick()
                Assert.Equal(caso(3), inserisci)
                Assert.Equal(caso(4), Form1.FinestraDatiGrafico.TabControl1.TabPages(0).Text)
                Assert.Equal(caso(5), Form1.FinestraGrafico.OnScroll.Text)
            Next
        Finally
            ' Restores the machine culture's labels and the saved title, so later tests see the
            ' usual captions.
            AggiornaLingua(My.Computer.Info.InstalledUICulture.EnglishName)
            CaricaEtichetteForm1()
            CaricaEtichetteDATIGRAFICO(Form1.FinestraDatiGrafico)
            CaricaEtichetteFormStudio(Form1.FinestraGrafico)
            f.Text = titolo
        End Try
    End Sub
End Class
