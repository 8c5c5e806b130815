' Holds the program's interface text in module-level strings and copies it onto the controls of
' four forms. AggiornaLingua fills every string field for one language chosen by name. The four
' CaricaEtichette routines then read those fields and write them into the Text and tooltip
' properties of specific controls on Form1, FormInserisci, Dati_grafico and FormStudio. The shared
' fields are the only link between the two steps, so AggiornaLingua has to run before any loader.
' A loader has to run again after a language change for an already open form to show the new text.
' Option Compare Text makes the language match in AggiornaLingua ignore letter case.
Option Compare Text
Imports System.Globalization, System.Resources, System.Reflection

''' <summary>
''' A Module's members are shared and visible across the project without qualification, so every
''' form reads and writes one common copy of these strings.
''' </summary>
Module Module2
    'Questo modulo serve a Tradurre le interfacce a seconda della lingua
    '-------------------------------------------------------------------------------------------
    Public Ng, Afg, SaGrafici, ScnGrafici, StGrafici, AstGrafici, Ig, EGrafici As String 'FILE
    Public AaMenu, Dd, Mm, Ica, Zoi, Zoo, Cfp, Fe, Fp As String 'GRAFICI
    Public Fmenu, FAfa, FF, Aiuto, Info As String 'Finestre
    Public N, A, Sa, Scn, St, Ast, EStudio As String 'STUDIO
    Public Smenu, Ds, Scf, FAfg, FunContmenu As String 'FINESTRA STUDIO
    ''' <summary>
    ''' Short button captions. The fields with the same stem ending in Tip hold the tooltip for the
    ''' same action, so a caption and its tooltip can carry different wording, as with Pstudia and
    ''' PstudiaTip.
    ''' </summary>
    Public Pagg, Prim, Pstudia, Psalva, Pstampa, Panalizza, Pderiva, Pgrafici As String
    Public Form1Title, FlabelE, FlabelP, EvarB As String
    Public PaggTip, PrimTip, PzoiTip, PzooTip, PzoiXTip, PzooXTip, PzoiYTip, PzooYTip, PzoFTip, PCentraTip, PDisTip As String
    Public PstudiaTip, PsalvaTip, PstampaTip, PanalizzaTip, PderivaTip, PgraficiTip As String
    Public FormInserisciTitle, SchedaE, IFXLabel, ModButE, OKButE, AnnButE As String
    Public SchedaP, IFXYbLabel, IVarb, ModButP, OKButP, AnnButP As String
    Public FormDatiTitle, SchedaLim, RisolLabel, XRisolLabel, YRisolLabel As String
    Public SchedaS, ColorBut, GridONLabel As String
    Public SchedaA, CarBut, XColBut, YColBut, IntXLabel, IntYLabel As String
    Public FSScorrON, FSScorrOFF, FSGrigliaONOFF As String
    'stringhe variabili visualizzate : per controllare degli inserimenti dell'utente
    Public msg1, msg2, msg3, msg4, msg5, msg6, msg7, msg8, msg9, msg10, msg11, msg12, msg13 As String
    Public msg14, msg15, msg16, msg17, msg18, msg19, msg20, msg21, msg22, msg23 As String

    ''' <summary>
    ''' Assigns every string field in the module for the requested language. Each of the three
    ''' branches assigns the same set of fields, so a second call fully replaces the first
    ''' language's text and leaves nothing stale. It changes only the fields: forms already showing
    ''' text keep it until the matching CaricaEtichette routine runs again.
    ''' </summary>
    Public Sub AggiornaLingua(ByVal lingua As String)
        ' Because of Option Compare Text, the match ignores case, so "ITALIAN (ITALY)" selects the
        ' Italian branch. Any other value goes to Case Else and gets English: for example,
        ' "Italian" with no region, "Italian (Switzerland)" or Nothing.
        Select Case lingua
            ' The label must match the whole language-and-region name, not just the language, for
            ' this branch to run.
            Case "Italian (Italy)"
                msg1 = "E' disponibile una versione aggiornata dell'applicazione. Si desidera scaricarla ed installarla?"
                msg2 = "Evidenzia prima sul grafico la regione che vuoi visualizzare (tenendo premuto il tasto sinistro del mouse e muovendolo) e poi premi il tasto di ingrandimento"
                msg3 = "Il file che si è tentato di aprire non è un immagine"
                msg4 = "Nessun grafico da salvare"
                ' The trailing space lets more detail be appended directly after the word, so
                ' "Errore. " followed by a description reads as one sentence.
                msg5 = "Errore. "
                msg6 = "Nessuna funzione disegnata"
                msg7 = "Non sono presenti Max o Min nell'intervallo specificato"
                msg8 = "Non sono presenti intersezioni nell'intervallo specificato"
                msg9 = "Intervallo da ingrandire troppo piccolo"
                msg10 = "Nessuna funzione inserita"
                msg11 = "Nessuna funzione in elenco"
                msg12 = "Valore numerico inserito troppo elevato"
                msg13 = "Inserire entrambe x(b) e y(b)"
                ' msg14 and msg15 are a prefix and a suffix. msg14 stops mid-phrase after an open
                ' bracket that msg15 closes, so they only read correctly with the rejected
                ' character sequence placed between them. The leading numbers 1: to 7: on msg14 to
                ' msg22 are the same in every language, so an error keeps its number whatever the
                ' language.
                msg14 = "1: Espressione non valida (sequenza caratteri "
                msg15 = " non ammessa)"
                msg16 = "2: L'Espressione non può iniziare con  "
                msg17 = "3: Espressione non valida"
                ' msg18 and msg19 also pair around inserted text: the variable name goes between
                ' "usare " and " come variabile".
                msg18 = "4: Espressione non valida. Si ricorda di usare "
                msg19 = " come variabile"
                msg20 = "5: Espressione non valida"
                msg21 = "6: Ricontrollare le parentesi"
                msg22 = "7: Nessun carattere inserito"
                msg23 = "ATTENZIONE: la EVBENOR ha realizzato un nuovo più potente software per lo studio completo di funzione. Si vogliono ulteriori informazioni?"
                ' Ng through EGrafici are the captions read by the first group of Form1 menu items
                ' in CaricaEtichetteForm1.
                Ng = "Nuovo Grafico"
                Afg = "Apri file grafico"
                SaGrafici = "Salva"
                ScnGrafici = "Salva con nome"
                StGrafici = "Stampa"
                AstGrafici = "Anteprima di stampa"
                Ig = "Impostazioni grafico"
                EGrafici = "Esci"
                AaMenu = "Analisi grafica"
                Dd = "Disegna derivate"
                Mm = "Massimi e minimi"
                Ica = "Intersezioni con gli assi"
                Zoi = "Zoom In"
                Zoo = "Zoom Out"
                Cfp = "Calcola funzione in un punto"
                Fe = "Funzioni esplicite"
                Fp = "Funzione parametrica x(b), y(b)"
                Fmenu = "Finestre"
                FAfa = "Apri finestra algebra"
                FF = "Finestre"
                Aiuto = "Aiuto"
                Info = "Informazioni su.."
                ' N through EStudio form a second set of file-style captions, kept apart from Ng
                ' through EGrafici so the two sets can differ, as with "Nuovo" here and "Nuovo
                ' Grafico" above.
                N = "Nuovo"
                A = "Apri"
                Sa = "Salva"
                Scn = "Salva con nome"
                St = "Stampa"
                Ast = "Anteprima di stampa"
                EStudio = "Esci"
                Smenu = "Studio"
                Ds = "Derivata simbolica"
                Scf = "Studio completo di funzione"
                FAfg = "Apri finestra grafici"
                FunContmenu = "Modifica"
                Pagg = "Aggiungi"
                Prim = "Rimuovi"
                Pstudia = "Studia"
                Psalva = "Salva"
                Pstampa = "Stampa"
                Panalizza = "Analizza"
                Pderiva = "Deriva"
                Pgrafici = "Grafici"
                Form1Title = "Studio di funzione"
                FlabelE = "Funzioni inserite"
                FlabelP = "Funzione parametrica"
                EvarB = "Estremi di variazione di b"
                PaggTip = "Inserisci funzioni nella lista"
                PrimTip = "Rimuovi funzioni dalla lista"
                PzoiTip = "Zoom in"
                PzooTip = "Zoom out"
                PzoiXTip = "ZoomXin"
                PzooXTip = "ZoomXout"
                PzoiYTip = "ZoomYin"
                PzooYTip = "ZoomYout"
                PzoFTip = "Ingrandisci finestra selezionata"
                PCentraTip = "Centra"
                PDisTip = "Disegna"
                PstudiaTip = "Studia funzione"
                PsalvaTip = "Salva"
                PstampaTip = "Stampa"
                PanalizzaTip = "Analizza"
                PderivaTip = "Deriva"
                PgraficiTip = "Grafici"
                FormInserisciTitle = "Inserisci funzione"
                SchedaE = "Forma classica y=f(x)"
                IFXLabel = "Inserisci la funzione di variabile x"
                ModButE = "Modifica"
                OKButE = "OK"
                AnnButE = "Annulla"
                SchedaP = "Forma parametrica - x(b), y(b)"
                IFXYbLabel = "Inserire le espressioni degli assi in funzione del parametro b"
                IVarb = "Intervallo di variazione di b"
                ModButP = "Modifica"
                OKButP = "OK"
                AnnButP = "Annulla"
                FormDatiTitle = "Dati grafico"
                SchedaLim = "Limiti grafico"
                RisolLabel = "Utilizza risoluzione massima"
                XRisolLabel = "Risoluzione X"
                YRisolLabel = "Risoluzione Y"
                SchedaS = "Sfondo"
                ColorBut = "Colore sfondo grafico"
                GridONLabel = "Attiva griglia"
                SchedaA = "Assi"
                CarBut = "Imposta carattere assi"
                XColBut = "Colore asse X"
                YColBut = "Colore asse Y"
                IntXLabel = "Intervalli asse X"
                IntYLabel = "Intervalli asse Y"
                FSScorrON = "Attiva barre scorrimento grafico"
                FSScorrOFF = "disattiva barre scorrimento grafico"
                FSGrigliaONOFF = "Attiva/disattiva griglia"
            ' Assigns the same fields as the Italian branch, in the same order. A new field has to
            ' be assigned here, in the Italian branch and in Case Else. Otherwise it keeps the
            ' previous language's text after a switch, or stays Nothing if no branch ever set it.
            Case "Spanish (Spain)"
                msg1 = "Hay una versión revisada de la aplicación. Se le quiera descargar y instalar?"
                msg2 = "Evidencia antes la parte del gráfico que quiera visualizar (tenendo presinado la tecla izquierda del ratón y movendolo) y luego presina el botón por ampliar"
                msg3 = "El file que quieras abrir no es una imagen"
                msg4 = "Ningún gráfico para salvar"
                msg5 = "Error. "
                msg6 = "Ninguna función trazada"
                msg7 = "No hay Max o Min en el intervalo visualizado"
                msg8 = "No hay intersección en el intervalo visualizado"
                msg9 = "Intervalo para agrandar demasiado pequeño"
                msg10 = "Ninguna función introducita"
                msg11 = "Ninguna función en la lista"
                msg12 = "Valor numérico introducito demasiado elevado"
                msg13 = "Introducir ambos x(b) e y(b)"
                msg14 = "1: Expresión no válida (secuencia caracteres "
                msg15 = " no admitida)"
                msg16 = "2: La expresión no puede empezar con  "
                msg17 = "3: Expresión no válida"
                msg18 = "4: Expresión no válida. Recordarse de utilizar "
                msg19 = " como variable"
                msg20 = "5: Expresión no válida"
                msg21 = "6: Volver a controlar las paréntesis"
                msg22 = "7: Ninguno carácter introducido"
                msg23 = "¡CUIDADO! EVBENOR he realizado un nuevo más potente programa para el estudio lleno de una función. ¿Quieres otras informaciones?"
                Ng = "Nuevo Gráfico"
                Afg = "Abrir file gráfico"
                SaGrafici = "Salvar"
                ScnGrafici = "Salvar con nombre"
                StGrafici = "Imprimir"
                AstGrafici = "Preestreno de imprenta"
                Ig = "Planteamiento gráfico"
                EGrafici = "Salir"
                AaMenu = "Estudio gráfico"
                Dd = "Diseñar derivadas"
                Mm = "Máximos y mínimos"
                Ica = "Intersección con los ejes"
                Zoi = "Zoom In"
                Zoo = "Zoom Out"
                Cfp = "Calcular las funciones en un punto"
                Fe = "Funciones explícitas"
                Fp = "Función paramétrica x(b), y(b)"
                Fmenu = "Ventanas"
                FAfa = "Abrir ventana álgebra"
                FF = "Ventanas"
                Aiuto = "Ayuda"
                Info = "Información.."
                N = "Nuevo"
                A = "Abrir"
                Sa = "Salvar"
                Scn = "Salvar con nombre"
                St = "Imprimir"
                Ast = "Preestreno de imprenta"
                EStudio = "Salir"
                Smenu = "Estudio"
                Ds = "Derivada simbólica"
                Scf = "Estudio de una función"
                FAfg = "Abrir ventana de los gráficos"
                FunContmenu = "Modificar"
                Pagg = "Agrega"
                Prim = "Remove"
                Pstudia = "Estudia"
                Psalva = "Salvar"
                Pstampa = "Imprimir"
                Panalizza = "Analizar"
                Pderiva = "Derivar"
                Pgrafici = "Gráficos"
                Form1Title = "Estudio de una función"
                FlabelE = "Funciones introducite"
                FlabelP = "Función paramétrica"
                EvarB = "Límites de b"
                PaggTip = "Introducir funciones en la lista"
                PrimTip = "Remover funciones de la lista"
                PzoiTip = "Zoom in"
                PzooTip = "Zoom out"
                PzoiXTip = "ZoomXin"
                PzooXTip = "ZoomXout"
                PzoiYTip = "ZoomYin"
                PzooYTip = "ZoomYout"
                PzoFTip = "Ampliar ventana seleccionada"
                PCentraTip = "Centrar"
                PDisTip = "Diseñar"
                PstudiaTip = "Estudia función"
                PsalvaTip = "Salvar"
                PstampaTip = "Stampar"
                PanalizzaTip = "Analizar"
                PderivaTip = "Derivar"
                PgraficiTip = "Gráficos"
                FormInserisciTitle = "Introduce una función"
                SchedaE = "Forma clásica y=f(x)"
                IFXLabel = "Introduce la función con variable x"
                ModButE = "Modificar"
                OKButE = "Okay"
                AnnButE = "Anular"
                SchedaP = "Forma paramétrica x(b), y(b)"
                IFXYbLabel = "Introducir las expreciones de los ejes en función de la variable b"
                IVarb = "Límites de b"
                ModButP = "Modificar"
                OKButP = "Okay"
                AnnButP = "Anular"
                FormDatiTitle = "Datos del gráfico"
                SchedaLim = "Limités del gráfico"
                RisolLabel = "Utiliza precisión maxima"
                XRisolLabel = "Precisión X"
                YRisolLabel = "Precisión Y"
                SchedaS = "Fondo"
                ColorBut = "Color fondo gráfico"
                GridONLabel = "Activar parrilla"
                SchedaA = "Ejes"
                CarBut = "Planteamiento carácter ejes"
                XColBut = "Color eje X"
                YColBut = "Color eje Y"
                IntXLabel = "Intervalos eje X"
                IntYLabel = "Intervalos eje Y"
                FSScorrON = "Activar barras para correr el grafico"
                FSScorrOFF = "Desactivar barras para correr el grafico"
                FSGrigliaONOFF = "Activar/desactivar parrilla"
            ' English is the fallback for every name not matched above, so an unknown or unset
            ' language still leaves every field assigned.
            Case Else
                msg1 = "It's available an upgraded version of this application. Do you want download and install it?"
                msg2 = "Select the graph region that you want to enlarge (press left button of the mouse e move it) and then press the button to enlarge"
                msg3 = "The file that you've tried to open it isn't an image"
                msg4 = "No graph to save"
                msg5 = "Error. "
                msg6 = "No plotted function"
                msg7 = "There aren't Max o Min in the interval selected"
                msg8 = "There aren't intersection in the interval selected"
                msg9 = "Interval to enlarge too small"
                msg10 = "No inserted function"
                msg11 = "No function in the list"
                msg12 = "Inserted numeric value too high"
                msg13 = "Insert entrambe both x(b) e y(b)"
                msg14 = "1: Expression not valid (sequence of caracters "
                msg15 = " not permitted)"
                msg16 = "2: The expression can't begin with  "
                msg17 = "3: Expression not valid"
                msg18 = "4: Expression not valid. We remember to use "
                msg19 = " as variable"
                msg20 = "5: Expression not valid"
                msg21 = "6: Verify the brackets"
                msg22 = "7: No inserted caracter"
                msg23 = "ATTENTION! EVBENOR has realized a new powerful program for the complete study of a function. Would you like to view other information?"
                Ng = "New Graph"
                Afg = "Open file of a graph"
                SaGrafici = "Save"
                ScnGrafici = "Save with name"
                StGrafici = "Print"
                AstGrafici = "Print preview"
                Ig = "Graph setup"
                EGrafici = "Quit"
                AaMenu = "Graphical Analysis"
                Dd = "Plot derivatives"
                Mm = "Max e min"
                Ica = "Intersection with axes"
                Zoi = "Zoom In"
                Zoo = "Zoom Out"
                Cfp = "Evaluate function in a point"
                Fe = "Explict Function"
                Fp = "Parametric Function x(b), y(b)"
                Fmenu = "Windows"
                FAfa = "Open study window"
                FF = "Windows"
                Aiuto = "Help"
                Info = "About.."
                N = "New"
                A = "Open"
                Sa = "Save"
                Scn = "Save with name"
                St = "Print"
                Ast = "Print preview"
                EStudio = "Quit"
                Smenu = "Study"
                Ds = "Simbolic derivate"
                Scf = "Complete study of a function"
                FAfg = "Open graphs window"
                FunContmenu = "Modify"
                Pagg = "Add"
                Prim = "Remove"
                Pstudia = "Study"
                Psalva = "Save"
                Pstampa = "Print"
                Panalizza = "Analyze"
                Pderiva = "Derive"
                Pgrafici = "Graphs"
                Form1Title = "Study of a function"
                FlabelE = "Function inserted"
                FlabelP = "Parametric function"
                EvarB = "Range of b"
                PaggTip = "Insert functions in the list"
                PrimTip = "Remove function from the list"
                PzoiTip = "Zoom in"
                PzooTip = "Zoom out"
                PzoiXTip = "ZoomXin"
                PzooXTip = "ZoomXout"
                PzoiYTip = "ZoomYin"
                PzooYTip = "ZoomYout"
                PzoFTip = "Enlarge selected window"
                PCentraTip = "Centre"
                PDisTip = "Plot"
                PstudiaTip = "Study function"
                PsalvaTip = "Save"
                PstampaTip = "Print"
                PanalizzaTip = "Analyze"
                PderivaTip = "Derive"
                PgraficiTip = "Graphs"
                FormInserisciTitle = "Insert function"
                SchedaE = "Classic form y=f(x)"
                IFXLabel = "Insert the function of variable x"
                ModButE = "Modify"
                OKButE = "OK"
                AnnButE = "Cancel"
                SchedaP = "Parametric forma - x(b), y(b)"
                IFXYbLabel = "Insert the expression of the axes by parameter b"
                IVarb = "Range of b"
                ModButP = "Modify"
                OKButP = "OK"
                AnnButP = "Cancel"
                FormDatiTitle = "Graph data"
                SchedaLim = "Limits of the graph"
                RisolLabel = "Use max resolution"
                XRisolLabel = "X Resolution"
                YRisolLabel = "Y Resolution"
                SchedaS = "Background"
                ColorBut = "Graph background color"
                GridONLabel = "Grid ON"
                SchedaA = "Axes"
                CarBut = "Set axes font"
                XColBut = "Set X axis color"
                YColBut = "Set Y axis color"
                IntXLabel = "X axis intervals"
                IntYLabel = "Y axis intervals"
                FSScorrON = "Graph scroll bar ON"
                FSScorrOFF = "Graph scroll bar OFF"
                FSGrigliaONOFF = "ON/OFF grid"
        End Select

    End Sub
    ''' <summary>
    ''' Copies the current strings onto Form1's menu items, labels, form title and tooltips. Form1
    ''' is reached by name, not passed in as the other loaders' forms are, so it labels whatever
    ''' object that name refers to when the call runs. Run it after AggiornaLingua; before that,
    ''' every field it reads is still Nothing.
    ''' </summary>
    Public Sub CaricaEtichetteForm1()
        ' The file menu items take the Ng through EGrafici set, not the similar N through EStudio
        ' captions.
        Form1.Nuovo.Text = Ng
        Form1.Apri.Text = Afg
        Form1.MenuItem2.Text = SaGrafici
        Form1.SalvaConNome.Text = ScnGrafici
        Form1.StampaGrafico.Text = StGrafici
        Form1.AnteprimaStampa.Text = AstGrafici
        Form1.ImpostaGrafico.Text = Ig
        Form1.Esci.Text = EGrafici
        'Analisi grafica
        Form1.Analisi.Text = AaMenu
        Form1.DisegnaDerivata.Text = Dd
        Form1.Massimi.Text = Mm
        Form1.Intersezioni.Text = Ica
        Form1.ZoomIn.Text = Zoi
        Form1.ZoomOut.Text = Zoo
        Form1.CalcVal.Text = Cfp
        Form1.VaiAFunzioni.Text = Fe
        Form1.VaiAParam.Text = Fp
        'Finestre
        Form1.MenuFinestra.Text = Fmenu
        ' MenuFinestra and FinestraStudio get different fields (Fmenu and FF) that hold the same
        ' words in each language, so either one can be reworded on its own.
        Form1.FinestraStudio.Text = FF
        'Aiuto
        Form1.Guida.Text = Aiuto
        Form1.About.Text = Info
        'menu contestuale
        Form1.ModificaFunzione.Text = FunContmenu
        Form1.Aggiungi.Text = Pagg
        Form1.Elimina.Text = Prim
        ' Sets the window title bar, which is separate from any label inside the form.
        Form1.Text = Form1Title
        ' Only FlabelE is applied here; this routine never sets the parametric caption FlabelP.
        Form1.Label1.Text = FlabelE
        Form1.TLabel.Text = EvarB
        ' Aggiungi and Elimina get tooltips through the DescrizioneFunzioni ToolTip component.
        ' Calling SetToolTip again for the same control replaces its text, so repeating this
        ' routine after a language change does not stack tooltips.
        Form1.DescrizioneFunzioni.SetToolTip(Form1.Aggiungi, PaggTip)
        Form1.DescrizioneFunzioni.SetToolTip(Form1.Elimina, PrimTip)
        ' These items carry their own ToolTipText property, so they are set directly and not
        ' through the ToolTip component used for the two controls above.
        Form1.Ingrandisci.ToolTipText = PzoiTip
        Form1.Allarga.ToolTipText = PzooTip
        Form1.IngrandisciX.ToolTipText = PzoiXTip
        Form1.AllargaX.ToolTipText = PzooXTip
        Form1.IngrandisciY.ToolTipText = PzoiYTip
        Form1.AllargaY.ToolTipText = PzooYTip
        Form1.ZoomFinestra.ToolTipText = PzoFTip
        Form1.CentraAssi.ToolTipText = PCentraTip
        Form1.DisegnaGrafico.ToolTipText = PDisTip

    End Sub
    ''' <summary>
    ''' Labels the FormInserisci instance passed in, so each instance must be labeled after it is
    ''' created; labeling one instance does not affect another.
    ''' </summary>
    Public Sub CaricaEtichetteFormInserisci(ByVal Ins As FormInserisci)
        Ins.Text = FormInserisciTitle
        ' Tab titles are assigned by position: index 0 gets the y=f(x) caption and index 1 the
        ' parametric caption. If the tabs are reordered, the titles land on the wrong pages. If
        ' there are fewer pages, the index lookup throws ArgumentOutOfRangeException.
        Ins.TabControl1.TabPages(0).Text = SchedaE
        Ins.Label1.Text = IFXLabel
        ' The explicit-form tab and the parametric tab each have their own Modify, OK and Cancel
        ' buttons, filled from the E fields here and the P fields below, even where the words
        ' match.
        Ins.ColorMod.Text = ModButE
        Ins.OKIns.Text = OKButE
        Ins.NoIns.Text = AnnButE
        ' The second tab's controls start here: its title, instruction label, the range caption
        ' for b and its own three buttons.
        Ins.TabControl1.TabPages(1).Text = SchedaP
        Ins.Label3.Text = IFXYbLabel
        Ins.Label6.Text = IVarb
        Ins.ColorPamMod.Text = ModButP
        Ins.OKPamIns.Text = OKButP
        Ins.NoPamIns.Text = AnnButP
    End Sub
    ''' <summary>
    ''' Labels a Dati_grafico instance. It relies on the same positional tab layout as
    ''' FormInserisci, with three pages: limits, background, axes.
    ''' </summary>
    Public Sub CaricaEtichetteDATIGRAFICO(ByVal DT As Dati_grafico)
        DT.Text = FormDatiTitle
        ' The page at index 0 is titled as the limits page and holds the resolution captions set
        ' just below.
        DT.TabControl1.TabPages(0).Text = SchedaLim
        DT.Label8.Text = RisolLabel
        DT.Label5.Text = XRisolLabel
        DT.Label3.Text = YRisolLabel
        ' The page at index 1 is titled as the background page; its button and grid label follow.
        DT.TabControl1.TabPages(1).Text = SchedaS
        DT.ColoreSfondoGrafico.Text = ColorBut
        DT.Label10.Text = GridONLabel
        ' The page at index 2 is titled as the axes page. This routine addresses three pages, so
        ' the form needs at least three or this line throws.
        DT.TabControl1.TabPages(2).Text = SchedaA
        DT.Carattere.Text = CarBut
        DT.Xcolor.Text = XColBut
        DT.Ycolor.Text = YColBut
        DT.Label2.Text = IntXLabel
        DT.Label7.Text = IntYLabel

    End Sub
    ''' <summary>
    ''' Sets only the three toggle captions on the FormStudio instance passed in. Nothing else on
    ''' that form changes with the language here.
    ''' </summary>
    Public Sub CaricaEtichetteFormStudio(ByVal ST As FormStudio)
        ' OnScroll and OffScroll get separate captions for turning scrolling on and off, while the
        ' grid uses a single on/off caption.
        ST.OnScroll.Text = FSScorrON
        ST.OffScroll.Text = FSScorrOFF
        ST.GrigliaONOFF.Text = FSGrigliaONOFF
    End Sub
End Module
