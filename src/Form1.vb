Public Class Form1

    Public Shared MaxMinCoord(1) As Double 'salva l'ascissa e l'ordinata dei punti di massimo/minimo locali
    Public Shared ZoomXY(1) As Short, ZoomX1Y1(1) As Short
    Public Shared ZoomRect As New Rectangle
    Public Shared RectPen As New Pen(Color.DeepSkyBlue)
    Public Shared ZoomRequest As Boolean                 'vale true se è richiesto lo zoom
    Public Shared ZoomWindowID As String                 'vale "Imposta" se lo zoom è richiesto dal FormImpostaGrafico
    Public Shared Espressioni() As String                'array contenente le espressioni delle funzioni da disegnare
    Public Shared EspresXt As String
    Public Shared EspresYt As String
    Public Shared tmin As Double
    Public Shared tmax As Double
    Public Shared ParamFunctionColor As Color
    Public Shared EspressioniChecked
    Public Shared DerivataCalcolata As Boolean         'Indica se le derivate devono essere disegnate
    Public Shared GrigliaOn As Boolean                       'Se true disegna la griglia di sfondo per il grafico della derivata o della funzione 
    Public Shared formGraphics As Graphics                   'Rappresenta il grafico
    Public Shared larghezza, altezza As Integer
    Public Shared DerivFunctionValue() As Double       'Variabile che conterrà i valori delle derivate delle funzioni calcolate
    Public Shared DerivFunzioni()                      'array a due dimensioni che conterrà i valori delle derivate delle funzioni in elenco
    Public Shared FunctionValue() As Double            'Variabile che conterrà i valori delle funzioni calcolate
    Public Shared FunctionColor() As Color                   'array colori delle funzioni inserite in elenco
    Public Shared Funzioni()                           'array a due dimensioni che conterrà i valori delle funzioni in elenco
    Public Shared FunzioniTemp()                       'array temporaneo che contiene le funzioni inserite da FormInserisci prima di effettuare la copia su Funzioni()
    Public Shared MaxMinValue()                        'Conterrà le ordinate dei punti di max/min della funzione
    Public Shared MaxMin()                             'array contenente MaxMinValue
    Public Shared IntersectXaxisValue() As Double      'Variabile che conterrà le intersezioni delle funzioni con l'asse x
    Public Shared IntersectAxis()                      'Variabile che conterrà le intersezioni delle funzioni con gli assi registrate dalla funzione RicalcolaGrafico (richiamata X funzione)
    Public Shared NumeroFunzione As Short                    'Indica quante funzioni sono state inserite in elenco e quindi la lunghezza dell'array Funzioni()
    Public Shared x, y, x1, y1 As Double                           'Variabili contenenti le coordinate in doppia precisione per il disegno del grafico
    Public Shared XlimMax As Double                      'Indica il massimo delle ascisse
    Public Shared XlimMin As Double                      'Indica il minimo delle ascisse
    Public Shared YlimMax As Double                      'Indica il massimo delle ordinate
    Public Shared YlimMin As Double                      'Indica il minimo delle ordinate
    Public Shared YSchermoLim As Double                'Indica il limite oltre il quale un punto della funzione non viene piu visualizzato
    Public Shared Xrisol As Double                       'Risoluzione lungo l'asse x in double precision
    Public Shared Yrisol As Double                       'Risoluzione lungo l'asse y in double precision
    Public Shared MouseGiù As Boolean                    'Se true evenuto il button down del mouse per lo spostamento degli assi
    Public Shared MouseMosso As Boolean                  'Indica se il mouse è in movimento
    Public Shared Xassi As Integer                       'Contiene la coordinata x sullo schermo in cui verrà disegnato l'asse y
    Public Shared Yassi As Integer                       'Contiene la coordinata y sullo schermo in cui verrà disegnato l'asse x
    Public Shared SfondoGrafico As Image

    Public Shared ModBool As Boolean = False             'Variabile per la modifica delle funzione
    Public Shared FinestraGrafico As New FormStudio       'Finestra che conterrà il grafico
    Public Shared FinestraDatiGrafico As New Dati_grafico 'Finestra che accetterà i dati relativi dell'intervallo del grafico
    Public Shared ImmagineGrafico As Bitmap
    Public Shared ParamFunzione As Boolean = False

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub

    Private Sub Aggiorna()
        If ZoomRequest = True Then

            'Punti del box di zoom parametrizzato
            FinestraDatiGrafico.Xmax.Text = Math.Max(ZoomX1Y1(0), ZoomXY(0)) * (XlimMax - XlimMin) / (larghezza) + XlimMin
            FinestraDatiGrafico.Ymin.Text = Math.Max(ZoomX1Y1(1), ZoomXY(1)) * (YlimMin - YlimMax) / (altezza) + YlimMax
            FinestraDatiGrafico.Xmin.Text = Math.Min(ZoomXY(0), ZoomX1Y1(0)) * (XlimMax - XlimMin) / (larghezza) + XlimMin
            FinestraDatiGrafico.Ymax.Text = Math.Min(ZoomXY(1), ZoomX1Y1(1)) * (YlimMin - YlimMax) / (altezza) + YlimMax
            FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
            FinestraDatiGrafico.RisoluzioneY.Text = (FinestraDatiGrafico.Ymax.Text - FinestraDatiGrafico.Ymin.Text) / altezza
            Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
            Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)
            XlimMin = FinestraDatiGrafico.Xmin.Text
            XlimMax = FinestraDatiGrafico.Xmax.Text
            YlimMin = FinestraDatiGrafico.Ymin.Text
            YlimMax = FinestraDatiGrafico.Ymax.Text
            Try
                Xassi = larghezza * XlimMin / (XlimMin - XlimMax)                'Punto di intersezione dell'asse y con l'asse x
                Yassi = altezza * YlimMax / (YlimMax - YlimMin)                  'Punto di intersezione dell'asse x con l'asse y
            Catch exc As Exception
                MsgBox("Intervallo da ingrandire troppo piccolo")
                'viene ripristinato l'intervallo predefinito nel caso in cui l'area selezionata sia troppo piccola 
                FinestraDatiGrafico.Xmin.Text = -2
                FinestraDatiGrafico.Xmax.Text = 2
                FinestraDatiGrafico.Ymin.Text = -2
                FinestraDatiGrafico.Ymax.Text = 2
                FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
                FinestraDatiGrafico.RisoluzioneY.Text = (FinestraDatiGrafico.Ymax.Text - FinestraDatiGrafico.Ymin.Text) / altezza
                XlimMin = FinestraDatiGrafico.Xmin.Text
                XlimMax = FinestraDatiGrafico.Xmax.Text
                YlimMin = FinestraDatiGrafico.Ymin.Text
                YlimMax = FinestraDatiGrafico.Ymax.Text
                Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
                Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)
                RicalcolaGrafico(Espressioni)
                DisegnaGrafici()
                Exit Sub
            End Try
            'ridisegna il grafico con zoom
            RicalcolaGrafico(Espressioni)
            formGraphics = Graphics.FromImage(ImmagineGrafico)
            FinestraGrafico.PictureGrafico.Refresh()
            If FunzioniInserite.Items.Count > 0 Then
                DisegnaGrafici()
                If DerivataCalcolata = True Then
                    CalcolaDerivate()
                    DisegnaDerivate(formGraphics)
                    FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
                End If
            Else
                DisegnaAssi(Xassi, Yassi)
                FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
            End If
        Else
        End If
        ZoomRequest = False
    End Sub

    Private Sub DisegnaDerivata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisegnaDerivata.Click
        If ImmagineGrafico Is Nothing Then
            MsgBox("Nessuna funzione disegnata")
        Else
            formGraphics = Graphics.FromImage(ImmagineGrafico)
            DerivataCalcolata = True                               'variabile impostata su true e quindi pronta per il disegno
            FinestraGrafico.PictureGrafico.Refresh()                 'cancella il grafico
            CalcolaDerivate()
            DisegnaDerivate(formGraphics)
            FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
            DerivataCalcolata = False
        End If
    End Sub

    Private Sub CalcolaDerivate()
        Dim i As Short
        Dim contaMaxMin, contaFun, numPunti, ultimaFunzione As Short
        If FunzioniInserite.Items.Count <> 0 Then
            numPunti = (XlimMax - XlimMin) / Xrisol
            ultimaFunzione = FunzioniInserite.Items.Count - 1
            For contaFun = 0 To ultimaFunzione
                ReDim DerivFunctionValue((numPunti - 1))
                contaMaxMin = 0
                MaxMinValue = Nothing
                DerivFunctionValue(i) = (Funzioni(contaFun)(i + 1) - Funzioni(contaFun)(i)) / (Xrisol)
                Do
                    If i < (numPunti - 2) Then
                        i = i + 1
                    End If
                    DerivFunctionValue(i) = (Funzioni(contaFun)(i + 1) - Funzioni(contaFun)(i)) / Xrisol
                    If DerivFunctionValue(i) * DerivFunctionValue(i - 1) < 0 Then
                        If (Funzioni(contaFun)(i) <= YlimMax) And (Funzioni(contaFun)(i) > YlimMin) Then

                            contaMaxMin = contaMaxMin + 1
                            ReDim Preserve MaxMinValue(contaMaxMin - 1)
                            ReDim MaxMinCoord(1)
                            MaxMinCoord(0) = XlimMin + (i) * Xrisol    'x del punto
                            MaxMinCoord(1) = Funzioni(contaFun)(i)     'y del punto
                            MaxMinValue(contaMaxMin - 1) = MaxMinCoord
                        End If
                    End If

                Loop While i < numPunti - 2
                ReDim Preserve DerivFunzioni(Funzioni.Length - 1)
                DerivFunzioni(contaFun) = DerivFunctionValue
                ReDim Preserve MaxMin(FunzioniInserite.Items.Count - 1)
                MaxMin(contaFun) = MaxMinValue
                i = 0
            Next
        Else
            MsgBox("Nessuna funzione inserita")
        End If
    End Sub

    Private Sub DisegnaDerivate(ByVal Graphics As Graphics)
        Dim i As Short
        Dim cont1, cont3 As Integer
        Dim contaFun As Short
        Dim DerivColor As New Pen(Color.Red)

        XlimMin = FinestraDatiGrafico.Xmin.Text
        XlimMax = FinestraDatiGrafico.Xmax.Text
        YlimMin = FinestraDatiGrafico.Ymin.Text
        YlimMax = FinestraDatiGrafico.Ymax.Text
        Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
        Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)

        Dim XassiDer As Integer = larghezza * XlimMin / (XlimMin - XlimMax)                    'Punto di intersezione dell'asse y con l'asse x
        Dim cont, cont2 As Integer
        Dim YassiDer As Integer = altezza * YlimMax / (YlimMax - YlimMin)                      'Punto di intersezione dell'asse x con l'asse y

        x = XlimMin + Xrisol
        x1 = XlimMin
        YSchermoLim = -(YlimMax + 2147483648.0 * (YlimMin - YlimMax) / (altezza))
        If DerivataCalcolata = True Then
            Do
                For contaFun = 0 To NumeroFunzione - 1                      'ciclo for per l'"ennesima" funzione
                    DerivColor.Color = FunctionColor(contaFun)
                    If i < CInt((XlimMax - XlimMin) / (Xrisol)) - 1 Then
                        y = DerivFunzioni(contaFun)(i + 1)
                        y1 = DerivFunzioni(contaFun)(i)
                    End If
                    cont = (x - XlimMin) * (larghezza) / (XlimMax - XlimMin)
                    If (y < YSchermoLim) And (y > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                        cont1 = (y - YlimMax) * (altezza) / (YlimMin - YlimMax)
                        If cont1 > altezza Then cont1 = altezza + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                        If cont1 < 0 Then cont1 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
                    End If
                    cont2 = (x1 - XlimMin) * (larghezza) / (XlimMax - XlimMin)
                    If (y1 < YSchermoLim) And (y1 > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                        cont3 = (y1 - YlimMax) * (altezza) / (YlimMin - YlimMax)
                        If cont3 > altezza Then cont3 = altezza + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                        If cont3 < 0 Then cont3 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
                    End If
                    If Not (cont1 = -1) And Not (cont3 = -1) And Not (cont1 = YassiDer) And Not (cont3 = YassiDer) And FunzioniInserite.GetItemChecked(contaFun) = True Then
                        Graphics.DrawLine(DerivColor, cont, cont1, cont2, cont3)
                    End If
                    cont1 = 0
                    cont3 = 0
                Next
                x = x + Xrisol
                x1 = x1 + Xrisol
                i = i + 1
            Loop While Not (x1 >= XlimMax - 2 * Xrisol And x >= XlimMax - 2 * Xrisol)     'continua il ciclo se non ho raggiunto la fine del grafico
            i = 0
        Else
        End If
        DerivColor.Dispose()
    End Sub

    Public Shared Sub RicalcolaGrafico(ByVal expr() As String) 'ricalcola il grafico con una risoluzione cambiata
        Dim i, cont, util, FunctionCont As Short
        Dim Avanzamento As New Messaggi
        Dim espressione As String
        Dim valore1 As Double
        valore1 = XlimMin
        util = Math.Abs((XlimMax - XlimMin) / Xrisol)                          'conterrà il numero di punti che compongono la funzione
        Avanzamento.Show()
        Avanzamento.BringToFront()
        Avanzamento.AvanzamentoCalcoli.Minimum = 0
        Avanzamento.AvanzamentoCalcoli.Maximum = NumeroFunzione * larghezza
        Avanzamento.AvanzamentoCalcoli.Step = 1
        For FunctionCont = 0 To NumeroFunzione - 1                      'ciclo for per l'"ennesima" funzione
            '*****************************************************************
            ReDim FunctionValue(util)
            IntersectXaxisValue = Nothing
            cont = 0
            ReDim DerivFunctionValue(util - 1)

            espressione = CalcolaOrdinata(expr(FunctionCont), valore1, 1)
            If Not Double.IsNaN(CDbl(espressione)) Then FunctionValue(i) = CDbl(espressione)
            Do
                If i < larghezza - 1 Then
                    DerivFunctionValue(i) = (FunctionValue(i + 1) - FunctionValue(i)) / Xrisol
                End If
                valore1 = valore1 + Xrisol
                If i < util - 1 Then i = i + 1
                Avanzamento.AvanzamentoCalcoli.PerformStep()
                espressione = CalcolaOrdinata(expr(FunctionCont), valore1, 1)
                If Not Double.IsNaN(CDbl(espressione)) Then FunctionValue(i) = CDbl(espressione) 'se non ci sono errori nel calcolo di y assegna il valore a function value
                If FunctionValue(i) * FunctionValue(i - 1) < 0 Then '*** SE IL PRODOTTO è MINORE DI ZERO VUOL DIRE CHE C'è STATA UNA INTERSEZIONE
                    cont = cont + 1
                    ReDim Preserve IntersectXaxisValue(cont - 1)
                    IntersectXaxisValue(cont - 1) = valore1
                End If
            Loop While Not (valore1 >= XlimMax)                            'fino a quando valore1 è minore di XlimMax continua con lo step Xrisol

            'copia le funzioni calcolate nell'array funzioni 
            ReDim Preserve Funzioni(expr.Length - 1)
            Funzioni(FunctionCont) = FunctionValue                                   'salvo i valori delle funzioni nell'array funzione
            ReDim Preserve IntersectAxis(expr.Length - 1)
            IntersectAxis(FunctionCont) = IntersectXaxisValue                        'salvo i valori delle intersezioni in un array a due dimensioni
            ReDim Preserve DerivFunzioni(expr.Length - 1)
            DerivFunzioni(FunctionCont) = DerivFunctionValue                         'salvo i valori delle derivate nell'array DerivFunzione
            '***************************************************************************************************************
            i = 0
            valore1 = XlimMin
        Next
        Avanzamento.Dispose()
    End Sub

    Public Shared Sub DisegnaGraficiStudio(ByVal espr As String, ByVal a As Integer, ByVal l As Integer, ByVal xmax As Double, ByVal xmin As Double, ByVal ymax As Double, ByVal ymin As Double)
        Dim i, cont As Short
        Dim valore1 As Double
        Dim XassiStud, YassiStud As Integer
        Dim util, util1, cont1, cont2 As Long
        Dim metodoPen As New Pen(Color.Red)
        Dim carattere As New Font("Arial", 7)
        Dim pennello As New SolidBrush(Color.Black)
        Dim Primablocco As Bitmap
        Dim StepSfondo As Short
        Primablocco = New Bitmap(l, a)                                      'Bitmap di max l*a

        XassiStud = l * xmin / (xmin - xmax)                                'Punto di intersezione dell'asse y con l'asse x
        YassiStud = a * ymax / (ymax - ymin)                                'Punto di intersezione dell'asse x con l'asse y

        For i = 0 To l - 1
            For cont = 0 To a - 1
                Primablocco.SetPixel(i, cont, Color.White)
            Next
        Next
        ImmagineGrafico = Primablocco
        formGraphics = Graphics.FromImage(ImmagineGrafico)


        metodoPen.Color = FinestraDatiGrafico.ColoreY.BackColor
        formGraphics.DrawLine(metodoPen, XassiStud, 0, XassiStud, a)             'disegna l'asse y
        metodoPen.Color = FinestraDatiGrafico.ColoreX.BackColor
        formGraphics.DrawLine(metodoPen, 0, YassiStud, l, YassiStud)             'disegna l'asse x

        StepSfondo = ymax * 5 / (ymax - ymin)            'stabilisce il limite x all'intero più vicino

        For i = 0 To 5
            formGraphics.DrawString(Format(xmin + i * (xmax - xmin) / 5, risoluzione(Xrisol)), FinestraDatiGrafico.EtichetteFont.Font, pennello, CSng((i * l / 5) - 2), CSng(YassiStud + 4))
            formGraphics.DrawString("|", carattere, pennello, CSng((i * l / 5) - 3), CSng(YassiStud - 5))
            If GrigliaOn Then
                For cont = 1 To 5
                    formGraphics.DrawString(Chr(149), carattere, pennello, CSng((i * l / 5) - 4), CSng((cont * (a) / 5) - 7)) '149 è il codice Ascii del carattere "•"
                Next
            Else
                pennello.Color = FinestraDatiGrafico.ColoreSfondoGrafico.BackColor
                For cont = 1 To 5
                    formGraphics.DrawString(Chr(149), carattere, pennello, CSng((i * l / 5) - 4), CSng((cont * (a) / 5) - 7)) '149 è il codice Ascii del carattere "•"
                Next
                pennello.Color = FinestraDatiGrafico.ColoreX.BackColor
            End If
        Next

        For i = 0 To 5
            If i <> StepSfondo Then
                formGraphics.DrawString(Format(ymax - i * (ymax - ymin) / 5, risoluzione(Yrisol)), FinestraDatiGrafico.EtichetteFont.Font, pennello, CSng(XassiStud + 2), CSng((i * a / 5) - 7))
                formGraphics.DrawString("--", carattere, pennello, CSng(XassiStud - 4), CSng((i * a / 5) - 7))
            End If
        Next

        valore1 = (xmax - xmin) / l
        x = xmin + valore1
        x1 = xmin
        YSchermoLim = -(ymax + 2147483648.0 * (ymin - ymax) / (a))
        cont = 0
        Do
            If cont < CInt((xmax - xmin) / (valore1)) - 1 Then 'valore1 è il passo del grafico
                '*** Calcola le coordinate Y di ogni punto del grafico
                y = CalcolaOrdinata(espr, x, 1)
                y1 = CalcolaOrdinata(espr, x1, 1)
            End If

            metodoPen.DashStyle = Drawing2D.DashStyle.Solid
            'calcolo le coordinate in pixel della x in modo tale da poterle dare in pasto a drawline in formGraphics
            util = (x - xmin) * (l) / (xmax - xmin)
            'calcolo le coordinate in pixel della y in modo tale da poterle dare in pasto a drawline in formGraphics
            If (y < YSchermoLim) And (y > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                cont1 = (y - ymax) * (a) / (ymin - ymax)
                If cont1 > a Then cont1 = a + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                If cont1 < 0 Then cont1 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
            End If
            util1 = (x1 - xmin) * (l) / (xmax - xmin)
            If (y1 < YSchermoLim) And (y1 > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                cont2 = (y1 - ymax) * (a) / (ymin - ymax)
                If cont2 > a Then cont2 = a + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                If cont2 < 0 Then cont2 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
            End If
            '*** Effettua la scelta del colore
            If (cont1 > a And cont2 < 0) Or (cont1 < 0 And cont2 > a) Then
                metodoPen.Color = Color.Blue
                metodoPen.DashStyle = Drawing2D.DashStyle.Dash
                formGraphics.DrawLine(metodoPen, util1, cont1, util1, cont2)
            Else
                metodoPen.Color = Color.Red
            End If
            '*** DISEGNA IL GRAFICO 
            If Not (cont1 = -1) And Not (cont2 = -1) And Not (cont1 = a + 1) And Not (cont2 = a + 1) And Not (cont1 = YassiStud) And Not (cont2 = YassiStud) And Not Double.IsNaN(y) And Not Double.IsNaN(y1) Then
                formGraphics.DrawLine(metodoPen, util, cont1, util1, cont2)              'traccia una retta fra il punto precedente e quello attuale
            End If

            cont1 = 0
            cont2 = 0
            x = x + valore1
            x1 = x1 + valore1                                                'incrementa di valore1 per il valore successivo da assegnare a y 
            cont = cont + 1
        Loop While Not (x1 > xmax And x > xmax)                                     'continua il ciclo se non ho raggiunto la fine del grafico
    End Sub

    Public Shared Sub DisegnaGrafici()
        Dim i As Short
        Dim cont1, cont2 As Long
        Dim FunctionCont As Short
        Dim metodoPen As New Pen(Color.Red)
        'ricordare la seguente riga, perchè serve a cancellare il rettangolino in memoria
        Xassi = larghezza * XlimMin / (XlimMin - XlimMax)                'Punto di intersezione dell'asse y con l'asse x
        Yassi = altezza * YlimMax / (YlimMax - YlimMin)                  'Punto di intersezione dell'asse x con l'asse y

        ImmagineGrafico = New Bitmap(SfondoGrafico, larghezza, altezza)
        formGraphics = Graphics.FromImage(ImmagineGrafico)
        FormStudio.colore = FinestraDatiGrafico.SfondoGrafico.BackColor
        FinestraGrafico.PictureGrafico.Refresh()
        DisegnaAssi(Xassi, Yassi)
        x = XlimMin + Xrisol
        x1 = XlimMin
        YSchermoLim = -(YlimMax + 2147483648.0 * (YlimMin - YlimMax) / (altezza))
        If NumeroFunzione > 0 Then
            Dim cont, util As Long
            Do
                For FunctionCont = 0 To NumeroFunzione - 1                      'ciclo for per l'"ennesima" funzione
                    If i < CInt((XlimMax - XlimMin) / (Xrisol)) - 1 Then
                        '*** Legge le coordinate Y di ogni punto del grafico
                        y = Funzioni(FunctionCont)(i + 1)
                        y1 = Funzioni(FunctionCont)(i)
                    End If
                    '*** DISEGNA LA FUNZIONE 
                    metodoPen.DashStyle = Drawing2D.DashStyle.Solid
                    cont = (x - XlimMin) * (larghezza) / (XlimMax - XlimMin)
                    If (y < YSchermoLim) And (y > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                        cont1 = (y - YlimMax) * (altezza) / (YlimMin - YlimMax)
                        If cont1 > altezza Then cont1 = altezza + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                        If cont1 < 0 Then cont1 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
                    End If
                    util = ((x1 - XlimMin) * larghezza / (XlimMax - XlimMin))
                    If (y1 < YSchermoLim) And (y1 > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                        cont2 = (y1 - YlimMax) * (altezza) / (YlimMin - YlimMax)
                        If cont2 > altezza Then cont2 = altezza + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                        If cont2 < 0 Then cont2 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
                    End If
                    If (cont1 > altezza And cont2 < 0) Or (cont1 < 0 And cont2 > altezza) Then
                        metodoPen.Color = Color.Blue
                        metodoPen.DashStyle = Drawing2D.DashStyle.Dash
                        If EspressioniChecked.GetItemChecked(FunctionCont) = True Then
                            formGraphics.DrawLine(metodoPen, util, cont1, util, cont2)
                        End If
                    Else
                        metodoPen.Color = FunctionColor(FunctionCont)
                    End If
                    If Not (cont1 = -1) And Not (cont2 = -1) And Not (cont1 = altezza + 1) And Not (cont2 = altezza + 1) And Not (cont1 = Yassi) And Not (cont2 = Yassi) And EspressioniChecked.GetItemChecked(FunctionCont) = True Then
                        formGraphics.DrawLine(metodoPen, cont, cont1, util, cont2) 'traccia una retta fra il punto precedente e quello attuale
                    End If
                    cont1 = 0
                    cont2 = 0
                Next
                x = x + Xrisol
                x1 = x1 + Xrisol
                i = i + 1
            Loop While Not (x1 > XlimMax And x > XlimMax)                                     'continua il ciclo se non ho raggiunto la fine del grafico
            i = 0
        Else
            MsgBox("Nessuna funzione in elenco")
        End If
        FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
        metodoPen.Dispose()
    End Sub

    Public Shared Sub DisegnaGraficiParam(ByVal sx As String, ByVal sy As String, ByVal tmin As Double, ByVal tmax As Double)
        Dim metodoPen As New Pen(Color.Red)
        'ricordare la seguente riga, perchè serve a cancellare il rettangolino in memoria
        Xassi = larghezza * XlimMin / (XlimMin - XlimMax)                'Punto di intersezione dell'asse y con l'asse x
        Yassi = altezza * YlimMax / (YlimMax - YlimMin)                  'Punto di intersezione dell'asse x con l'asse y

        ImmagineGrafico = New Bitmap(SfondoGrafico, larghezza, altezza)
        formGraphics = Graphics.FromImage(ImmagineGrafico)
        FormStudio.colore = FinestraDatiGrafico.SfondoGrafico.BackColor
        FinestraGrafico.PictureGrafico.Refresh()
        DisegnaAssi(Xassi, Yassi)
        Dim t As Double = tmin + Xrisol
        YSchermoLim = -(YlimMax + 2147483648.0 * (YlimMin - YlimMax) / (altezza))
        Dim cont, util, cont1, cont2 As Long
        Do
            ' Calcola sia le coordinate di x sia le coordinate di y per curve parametriche
            y = CalcolaOrdinata(sy, t + Xrisol, 1)
            y1 = CalcolaOrdinata(sy, t, 1)
            x = CalcolaOrdinata(sx, t + Xrisol, 1)
            x1 = CalcolaOrdinata(sx, t, 1)
            'Controlla se non ci sono errori nel calcolo della funzione
            If Double.IsNaN(x) Or Double.IsNaN(x1) Or Double.IsNaN(y) Or Double.IsNaN(y1) Then

            Else
                '*** DISEGNA LA FUNZIONE 
                metodoPen.DashStyle = Drawing2D.DashStyle.Solid
                cont = (x - XlimMin) * (larghezza) / (XlimMax - XlimMin)
                If (y < YSchermoLim) And (y > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                    cont1 = (y - YlimMax) * (altezza) / (YlimMin - YlimMax)
                    If cont1 > altezza Then cont1 = altezza + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                    If cont1 < 0 Then cont1 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
                End If
                util = ((x1 - XlimMin) * larghezza / (XlimMax - XlimMin))
                If (y1 < YSchermoLim) And (y1 > -YSchermoLim) Then 'da dove a dove apro il campo punti che visualizzo
                    cont2 = (y1 - YlimMax) * (altezza) / (YlimMin - YlimMax)
                    If cont2 > altezza Then cont2 = altezza + 1 'punti che non sono visualizzati sullo schermo ma che sono vicini
                    If cont2 < 0 Then cont2 = -1        'punti che non sono visualizzati sullo schermo ma che sono vicini
                End If
                If (cont1 > altezza And cont2 < 0) Or (cont1 < 0 And cont2 > altezza) Then
                    metodoPen.Color = Color.Blue
                    metodoPen.DashStyle = Drawing2D.DashStyle.Dash
                    formGraphics.DrawLine(metodoPen, util, cont1, util, cont2)
                Else
                    metodoPen.Color = ParamFunctionColor
                End If
                If Not (cont1 = -1) And Not (cont2 = -1) And Not (cont1 = altezza + 1) And Not (cont2 = altezza + 1) And Not (cont1 = Yassi) And Not (cont2 = Yassi) Then
                    formGraphics.DrawLine(metodoPen, cont, cont1, util, cont2) 'traccia una retta fra il punto precedente e quello attuale
                End If
                cont1 = 0
                cont2 = 0
            End If
            t = t + Xrisol
        Loop While Not (t > tmax)       'continua il ciclo se non ho raggiunto la fine del grafico
        FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
        metodoPen.Dispose()
    End Sub

    Public Shared Sub DisegnaAssi(ByVal X As Integer, ByVal Y As Integer)
        Dim carattere As New Font("Arial", 7) 'indica il carattere della scritta
        Dim pennello As New SolidBrush(Color.Black)
        Dim disCoordAssi As New Pen(Color.Red)
        Dim i, cont As Short
        Dim IntervalliX As Short = CInt(FinestraDatiGrafico.IntervalliX.Text)
        Dim IntervalliY As Short = CInt(FinestraDatiGrafico.IntervalliY.Text)
        Dim StepSfondo As Short
        StepSfondo = YlimMax * IntervalliY / (YlimMax - YlimMin)            'stabilisce il limite x all'intero più vicino

        For i = 0 To IntervalliX
            pennello.Color = FinestraDatiGrafico.ColoreX.BackColor
            formGraphics.DrawString(Format(XlimMin + i * (XlimMax - XlimMin) / IntervalliX, risoluzione(Xrisol)), FinestraDatiGrafico.EtichetteFont.Font, pennello, CSng(((i * larghezza) / IntervalliX) - 2), CSng(Y + 4))
            formGraphics.DrawString("|", carattere, pennello, CSng(((i * larghezza) / IntervalliX) - 3), CSng(Y - 5))
            If GrigliaOn Then
                pennello.Color = FinestraDatiGrafico.GridColor.BackColor
                disCoordAssi.Brush = pennello
                disCoordAssi.DashStyle = Drawing2D.DashStyle.Dash
                For cont = 1 To IntervalliY
                    formGraphics.DrawLine(disCoordAssi, CSng(0), CSng((cont * (altezza) / IntervalliY)), CSng(larghezza), CSng(cont * (altezza) / IntervalliY))
                Next
                formGraphics.DrawLine(disCoordAssi, CSng(((i * larghezza) / IntervalliX)), CSng(0), CSng(((i * larghezza) / IntervalliX)), CSng(altezza))
            Else
                pennello.Color = FinestraGrafico.PictureGrafico.BackColor
                disCoordAssi.Brush = pennello
                For cont = 1 To IntervalliY
                    formGraphics.DrawLine(disCoordAssi, CSng(0), CSng((cont * (altezza) / IntervalliY)), CSng(larghezza), CSng(cont * (altezza) / IntervalliY))
                Next
                formGraphics.DrawLine(disCoordAssi, CSng(((i * larghezza) / IntervalliX)), CSng(0), CSng(((i * larghezza) / IntervalliX)), CSng(altezza))
                pennello.Color = FinestraDatiGrafico.ColoreX.BackColor
                disCoordAssi.Brush = pennello
            End If
        Next
        For i = 0 To IntervalliY
            pennello.Color = FinestraDatiGrafico.ColoreY.BackColor
            If i <> StepSfondo Then
                formGraphics.DrawString(Format(YlimMax - i * (YlimMax - YlimMin) / IntervalliY, risoluzione(Yrisol)), FinestraDatiGrafico.EtichetteFont.Font, pennello, CSng(X + 2), CSng(((i * (altezza) / IntervalliY) - 7)))
                formGraphics.DrawString("--", carattere, pennello, CSng(X - 4), CSng(((i * (altezza) / IntervalliY) - 7)))
            End If
        Next
        disCoordAssi.Color = FinestraDatiGrafico.ColoreY.BackColor 'assegno al colore di disegno il colore scelto nelle impostazioni
        disCoordAssi.DashStyle = Drawing2D.DashStyle.Solid
        formGraphics.DrawLine(disCoordAssi, X, 0, X, altezza)
        disCoordAssi.Color = FinestraDatiGrafico.ColoreX.BackColor
        formGraphics.DrawLine(disCoordAssi, 0, Y, larghezza, Y)
        carattere.Dispose()
        pennello.Dispose()
        disCoordAssi.Dispose()
    End Sub

    Private Sub ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomIn.Click
        FinestraDatiGrafico.Xmin.Text = CDbl(FinestraDatiGrafico.Xmin.Text) / 2
        FinestraDatiGrafico.Xmax.Text = CDbl(FinestraDatiGrafico.Xmax.Text) / 2
        FinestraDatiGrafico.Ymin.Text = CDbl(FinestraDatiGrafico.Ymin.Text) / 2
        FinestraDatiGrafico.Ymax.Text = CDbl(FinestraDatiGrafico.Ymax.Text) / 2
        FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
        FinestraDatiGrafico.RisoluzioneY.Text = (-FinestraDatiGrafico.Ymin.Text + FinestraDatiGrafico.Ymax.Text) / altezza
        XlimMin = FinestraDatiGrafico.Xmin.Text
        XlimMax = FinestraDatiGrafico.Xmax.Text
        YlimMin = FinestraDatiGrafico.Ymin.Text
        YlimMax = FinestraDatiGrafico.Ymax.Text
        Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
        Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)

        RicalcolaGrafico(Espressioni)
        DisegnaGrafici()
    End Sub

    Private Sub ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOut.Click
        FinestraDatiGrafico.Xmin.Text = CDbl(FinestraDatiGrafico.Xmin.Text) * 2
        FinestraDatiGrafico.Xmax.Text = CDbl(FinestraDatiGrafico.Xmax.Text) * 2
        FinestraDatiGrafico.Ymin.Text = CDbl(FinestraDatiGrafico.Ymin.Text) * 2
        FinestraDatiGrafico.Ymax.Text = CDbl(FinestraDatiGrafico.Ymax.Text) * 2
        FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
        FinestraDatiGrafico.RisoluzioneY.Text = (-FinestraDatiGrafico.Ymin.Text + FinestraDatiGrafico.Ymax.Text) / altezza
        XlimMin = FinestraDatiGrafico.Xmin.Text
        XlimMax = FinestraDatiGrafico.Xmax.Text
        YlimMin = FinestraDatiGrafico.Ymin.Text
        YlimMax = FinestraDatiGrafico.Ymax.Text
        Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
        Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)

        RicalcolaGrafico(Espressioni)
        DisegnaGrafici()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Select Case ToolBar1.Buttons.IndexOf(e.Button)

            Case 0 'Ingrandisci

                XlimMin = XlimMin / 2
                XlimMax = XlimMax / 2
                YlimMin = YlimMin / 2
                YlimMax = YlimMax / 2
                Xrisol = (XlimMax - XlimMin) / larghezza
                Yrisol = (YlimMax - YlimMin) / altezza
                FinestraDatiGrafico.Xmin.Text = XlimMin
                FinestraDatiGrafico.Xmax.Text = XlimMax
                FinestraDatiGrafico.Ymin.Text = YlimMin
                FinestraDatiGrafico.Ymax.Text = YlimMax
                FinestraDatiGrafico.RisoluzioneX.Text = Xrisol
                FinestraDatiGrafico.RisoluzioneY.Text = Yrisol
                If ParamFunzione = True Then
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    RicalcolaGrafico(Espressioni)
                    DisegnaGrafici()
                End If
            Case 1 'Allarga

                XlimMin = XlimMin * 2
                XlimMax = XlimMax * 2
                YlimMin = YlimMin * 2
                YlimMax = YlimMax * 2
                Xrisol = (XlimMax - XlimMin) / larghezza
                Yrisol = (YlimMax - YlimMin) / altezza
                FinestraDatiGrafico.Xmin.Text = XlimMin
                FinestraDatiGrafico.Xmax.Text = XlimMax
                FinestraDatiGrafico.Ymin.Text = YlimMin
                FinestraDatiGrafico.Ymax.Text = YlimMax
                FinestraDatiGrafico.RisoluzioneX.Text = Xrisol
                FinestraDatiGrafico.RisoluzioneY.Text = Yrisol
                If ParamFunzione = True Then
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    RicalcolaGrafico(Espressioni)
                    DisegnaGrafici()
                End If
            Case 2 'Ingrandisci X

                FinestraDatiGrafico.Xmin.Text = CDbl(FinestraDatiGrafico.Xmin.Text) / 2
                FinestraDatiGrafico.Xmax.Text = CDbl(FinestraDatiGrafico.Xmax.Text) / 2
                FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
                XlimMin = FinestraDatiGrafico.Xmin.Text
                XlimMax = FinestraDatiGrafico.Xmax.Text

                Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
                If ParamFunzione = True Then
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    RicalcolaGrafico(Espressioni)
                    DisegnaGrafici()
                End If
            Case 3 'Allarga X

                FinestraDatiGrafico.Xmin.Text = CDbl(FinestraDatiGrafico.Xmin.Text) * 2
                FinestraDatiGrafico.Xmax.Text = CDbl(FinestraDatiGrafico.Xmax.Text) * 2
                FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
                XlimMin = FinestraDatiGrafico.Xmin.Text
                XlimMax = FinestraDatiGrafico.Xmax.Text
                Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
                If ParamFunzione = True Then
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    RicalcolaGrafico(Espressioni)
                    DisegnaGrafici()
                End If
            Case 4 'Ingrandisci Y

                FinestraDatiGrafico.Ymin.Text = CDbl(FinestraDatiGrafico.Ymin.Text) / 2
                FinestraDatiGrafico.Ymax.Text = CDbl(FinestraDatiGrafico.Ymax.Text) / 2
                FinestraDatiGrafico.RisoluzioneY.Text = (-FinestraDatiGrafico.Ymin.Text + FinestraDatiGrafico.Ymax.Text) / altezza
                YlimMin = FinestraDatiGrafico.Ymin.Text
                YlimMax = FinestraDatiGrafico.Ymax.Text
                Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)
                If ParamFunzione = True Then
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    DisegnaGrafici()
                End If
            Case 5 'Allarga Y

                FinestraDatiGrafico.Ymin.Text = CDbl(FinestraDatiGrafico.Ymin.Text) * 2
                FinestraDatiGrafico.Ymax.Text = CDbl(FinestraDatiGrafico.Ymax.Text) * 2
                FinestraDatiGrafico.RisoluzioneY.Text = (FinestraDatiGrafico.Ymax.Text - FinestraDatiGrafico.Ymin.Text) / altezza
                YlimMin = FinestraDatiGrafico.Ymin.Text
                YlimMax = FinestraDatiGrafico.Ymax.Text
                Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)
                If ParamFunzione = True Then
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    DisegnaGrafici()
                End If
            Case 6 'Zoom Finestra

                If ZoomRequest = True Then
                    ImmagineGrafico = New Bitmap(SfondoGrafico, larghezza, altezza)
                    Aggiorna()
                    ZoomRequest = False
                Else
                    MsgBox("Evidenziare prima la parte di grafico che si vuole ingrandire (tenendo premuto il tasto sinistro e contemporaneamente muovendo il mouse) e poi premere di nuovo il tasto ingrandisci")
                End If
            Case 7 'Centra Assi

                FinestraDatiGrafico.Xmin.Text = -2
                FinestraDatiGrafico.Xmax.Text = 2
                FinestraDatiGrafico.Ymin.Text = -2
                FinestraDatiGrafico.Ymax.Text = 2
                FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
                FinestraDatiGrafico.RisoluzioneY.Text = (FinestraDatiGrafico.Ymax.Text - FinestraDatiGrafico.Ymin.Text) / altezza
                XlimMin = FinestraDatiGrafico.Xmin.Text
                XlimMax = FinestraDatiGrafico.Xmax.Text
                YlimMin = FinestraDatiGrafico.Ymin.Text
                YlimMax = FinestraDatiGrafico.Ymax.Text
                Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
                Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)
                FinestraGrafico.HScrollBarFunz.Value = 0
                FinestraGrafico.VScrollBarFunz.Value = 0
                If ParamFunzione = True Then
                    Aggiungi.Select()
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    RicalcolaGrafico(Espressioni)
                    DisegnaGrafici()
                End If

            Case 8      'Disegna il grafico

                If FinestraGrafico.Text = "" Or FinestraGrafico.IsDisposed Then 'sotto Mono una finestra chiusa conserva il titolo
                    FinestraGrafico = New FormStudio()
                    FinestraGrafico.MdiParent = Me
                    FinestraGrafico.Text = "Grafici funzioni in elenco"
                    FinestraGrafico.Show()
                End If
                FinestraGrafico.BringToFront()
                FinestraGrafico.Show()
                If ParamFunzione = True Then
                    Aggiungi.Select()
                    DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
                Else
                    DisegnaGrafici()
                End If
                Me.Menu = Me.MenuPrincipale
        End Select
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AggiornaLingua(My.Computer.Info.InstalledUICulture.EnglishName)
        CaricaEtichetteForm1()
        CaricaEtichetteDATIGRAFICO(FinestraDatiGrafico)
        CaricaEtichetteFormStudio(FinestraGrafico)
        FinestraGrafico.MdiParent = Me ' rende il form finestra figlio di questo form (dopo le etichette: sotto Mono il figlio ingrandito mostra il menu come è ora)
        FinestraGrafico.Text = "Grafici funzioni in elenco"
        FinestraGrafico.Show()
        larghezza = FinestraGrafico.PictureGrafico.Width                    'Memorizza la larghezza di PictureBox 
        altezza = FinestraGrafico.PictureGrafico.Height

        'RisoluzioneX=(limite massimo - limite minimo)/ larghezza dell'area di disegno(in pixel)
        FinestraDatiGrafico.RisoluzioneX.Text = (FinestraDatiGrafico.Xmax.Text - FinestraDatiGrafico.Xmin.Text) / larghezza
        'RisoluzioneY=(limite massimo - limite minimo)/ altezza dell'area di disegno (in pixel)
        FinestraDatiGrafico.RisoluzioneY.Text = (FinestraDatiGrafico.Ymax.Text - FinestraDatiGrafico.Ymin.Text) / altezza

        XlimMin = FinestraDatiGrafico.Xmin.Text
        XlimMax = FinestraDatiGrafico.Xmax.Text
        YlimMin = FinestraDatiGrafico.Ymin.Text
        YlimMax = FinestraDatiGrafico.Ymax.Text
        Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
        Yrisol = CDbl(FinestraDatiGrafico.RisoluzioneY.Text)
        tmin = -3.2
        tmax = 3.2
        VaiAFunzioni.Enabled = False
        SfondoGrafico = Image.FromFile("Sfondo grafico.jpg")

        FinestraGrafico.PictureGrafico.Image = SfondoGrafico

        larghezza = FinestraGrafico.PictureGrafico.Width                    'Memorizza la larghezza di PictureBox 
        altezza = FinestraGrafico.PictureGrafico.Height                     'Memorizza l'altezza di PictureBox 
        WindowState = FormWindowState.Maximized
        Text = "Grafici 2D ver. " & My.Application.Info.Version.ToString
        If My.Computer.Network.IsAvailable Then
            Dim webpage As New WebBrowser
            AddHandler webpage.DocumentCompleted, AddressOf DownOK
            webpage.Navigate("https://www.software.example/ver.htm")
        End If
    End Sub

    Private Sub DownOK(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs)
        Dim browser As WebBrowser = sender
        Dim ver, versione As String
        Dim msg As Integer
        ver = Strings.Left(browser.DocumentText, 7)
        versione = Trim(My.Application.Info.Version.ToString)
        If versione <> ver And versione <> "" Then
            msg = MsgBox(msg1, MsgBoxStyle.YesNo)
            If msg = vbYes Then
                browser.Navigate("https://www.software.example/Grafici2d.msi", True)
                Dispose()
                Close()
            Else
            End If
        Else
            versione = Strings.Right(browser.DocumentText, 2)
            If versione = "SI" Then
                msg = MsgBox(msg23, MsgBoxStyle.YesNo)
                If msg = vbYes Then
                    versione = Strings.Left(browser.DocumentText, Len(browser.DocumentText) - 3)
                    If versione.Length > 7 Then
                        versione = Strings.Right(versione, versione.Length - 8)
                        browser.Navigate(versione, True)
                    Else
                        browser.Navigate("https://www.software.example/products.htm", True)
                    End If
                    Dispose()
                    Close()
                Else

                End If
            End If
        End If
        browser.Dispose()
    End Sub

    Private Sub Elimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Elimina.Click
        Dim i, k As Short
        Dim conta As Short = FunzioniInserite.Items.Count

        For i = 0 To conta - 1
            If conta <> 0 And i < conta Then
                If FunzioniInserite.GetItemChecked(i) = True Then
                    For k = i To conta - 1
                        If (k + 1) < Funzioni.Length Then
                            Funzioni(k) = Funzioni(k + 1)
                            Espressioni(k) = Espressioni(k + 1)
                            If (k + 1) < FunctionColor.Length Then FunctionColor(k) = FunctionColor(k + 1)
                            If MaxMin Is Nothing = False Then
                                If (k + 1) < MaxMin.Length Then MaxMin(k) = MaxMin(k + 1)
                            End If
                        End If
                    Next
                    FunzioniInserite.Items.RemoveAt(i)
                    If i >= 0 Then i = i - 1
                    conta = FunzioniInserite.Items.Count
                    NumeroFunzione = NumeroFunzione - 1
                End If
            End If
        Next
    End Sub

    Private Sub Aggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aggiungi.Click
        Dim a As Short
        Dim colore As Color
        Dim i As Short
        Dim GraphColor As KnownColor = KnownColor.Red
        Dim FormInserisci As New FormInserisci(NumeroFunzione)
        XlimMin = FinestraDatiGrafico.Xmin.Text
        XlimMax = FinestraDatiGrafico.Xmax.Text
        Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
        colore = Color.FromKnownColor(CType(GraphColor + 2 * NumeroFunzione, KnownColor))
        CaricaEtichetteFormInserisci(FormInserisci)
        FormInserisci.FunzColor.BackColor = colore
        FormInserisci.FunzPamColor.BackColor = Color.Black
        Dim valore1 As String
        Dim valore2 As Double
        If (EspresXt <> "") Or (EspresYt <> "") Then 'inserimento funzione parametrica
            FormInserisci.Xt.Text = EspresXt
            FormInserisci.Yt.Text = EspresYt
            FormInserisci.Xt.Text = Sostituisci(FormInserisci.Xt.Text, "x", "b")
            FormInserisci.Yt.Text = Sostituisci(FormInserisci.Yt.Text, "x", "b")
        End If

        FormInserisci.ShowDialog()
        valore1 = FormInserisci.TextBox1.Text   'legge il valore della funzione inserita nella textbox1
        If valore1 <> "" Then                  'se la funzione non è vuota 
            If (FormInserisci.TextBox1.Text <> "") And Not FunzioniInserite.Items.Contains(valore1) Then       'Se valore1 non è nell'elenco della checklistbox
                FunzioniInserite.Items.Add(Trim(valore1), CheckState.Checked)
                FunzioniInserite.Refresh() 'sotto Mono la nuova riga appare senza spunta finché l'elenco non viene ridisegnato
                EspressioniChecked = FunzioniInserite
                ReDim Preserve Espressioni(FunzioniInserite.Items.Count)    'aggiunge un elemento a espressioni
                Espressioni(FunzioniInserite.Items.Count - 1) = FunzioniInserite.Items(FunzioniInserite.Items.Count - 1)
                valore2 = XlimMin
                a = (XlimMax - XlimMin) / Xrisol
                ReDim FunctionValue(a - 1)
                Do
                    Dim Espressione As String = CalcolaOrdinata(valore1, valore2, 1) 'calcola le coordinate y dei punti
                    If Not Double.IsNaN(CDbl(Espressione)) Then FunctionValue(i) = CDbl(Espressione) 'se non ci sono errori nel calcolo di y assegna il valore a function value
                    valore2 = valore2 + Xrisol
                    If i < a - 1 Then i = i + 1
                Loop While Not (valore2 >= XlimMax)

                ReDim Preserve Funzioni(FunzioniInserite.Items.Count)      'aggiunge un elemento a funzioni
                ReDim Preserve FunctionColor(FunzioniInserite.Items.Count)
                FunctionColor(NumeroFunzione) = FormInserisci.FunzColor.BackColor
                Funzioni(NumeroFunzione) = FunctionValue
                NumeroFunzione = NumeroFunzione + 1
            End If
            DerivataCalcolata = False
            DisegnaGrafici()
        ElseIf EspresXt <> "" And EspresYt <> "" Then
            EspresXt = Sostituisci(EspresXt, "b", "x")
            EspresYt = Sostituisci(EspresYt, "b", "x")
            valore1 = EspressioneOk(EspresXt, "x")
            valore1 = EspressioneOk(EspresYt, "x")

            DisegnaGraficiParam(EspresXt, EspresYt, tmin, tmax)
        Else
        End If
        FormInserisci.Dispose()
    End Sub
    Private Sub Massimi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Massimi.Click
        Dim contafunzioni, cont As Short
        Dim carattere As New Font("Times New Roman", 7)
        Dim pennello As New SolidBrush(Color.Tomato)
        Dim contorno As New Pen(Color.Red)
        Dim dis1, dis2 As Long

        If NumeroFunzione > 0 Then
            If ImmagineGrafico Is Nothing Then
                DisegnaGrafici()
            End If
            formGraphics = Graphics.FromImage(ImmagineGrafico)
            CalcolaDerivate()
            For contafunzioni = 0 To NumeroFunzione - 1
                pennello.Color = FunctionColor(contafunzioni)
                If FunzioniInserite.GetItemChecked(contafunzioni) = True Then
                    If MaxMin(contafunzioni) Is Nothing Then
                        MsgBox("Non sono presenti Max o Min nell'intervallo specificato")
                    Else
                        For cont = 0 To MaxMin(contafunzioni).Length - 1
                            dis1 = CInt(Xassi + ((MaxMin(contafunzioni)(cont)(0)) * larghezza / (XlimMax - XlimMin)))
                            dis2 = CInt(Yassi + ((MaxMin(contafunzioni)(cont)(1)) * (altezza) / (YlimMin - YlimMax)))
                            formGraphics.DrawString("(" & Format(MaxMin(contafunzioni)(cont)(0), risoluzione(Xrisol)) & "  " & Format(MaxMin(contafunzioni)(cont)(1), risoluzione(Xrisol)) & ")", carattere, pennello, dis1, dis2)
                            formGraphics.DrawEllipse(contorno, dis1 - 2, dis2 - 2, 4, 4)
                            formGraphics.FillEllipse(pennello, dis1 - 2, dis2 - 2, 4, 4)
                        Next
                    End If
                Else
                End If
            Next
            FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
        End If
    End Sub

    Private Sub Intersezioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Intersezioni.Click
        Dim contafunzioni, cont As Short
        Dim carattere As New Font("Arial", 7)
        Dim pennello As New SolidBrush(Color.Green)
        Dim coordX As Integer
        Dim coordY As Integer
        Dim valore1 As Double
        If NumeroFunzione > 0 Then
            If ImmagineGrafico Is Nothing Then
                DisegnaGrafici()
            End If
            formGraphics = Graphics.FromImage(ImmagineGrafico)
            RicalcolaGrafico(Espressioni)
            For contafunzioni = 0 To NumeroFunzione - 1
                If FunzioniInserite.GetItemChecked(contafunzioni) = True Then
                    pennello.Color = FunctionColor(contafunzioni)
                    If IntersectAxis(contafunzioni) Is Nothing Then
                        MsgBox("Non sono presenti intersezioni nell'intervallo specificato")
                    Else
                        For cont = 0 To IntersectAxis(contafunzioni).Length - 1
                            coordX = Xassi + (IntersectAxis(contafunzioni)(cont) * larghezza / (XlimMax - XlimMin))
                            formGraphics.DrawString("(" & Format(IntersectAxis(contafunzioni)(cont), risoluzione(Xrisol)) & ")", carattere, pennello, coordX, Yassi - 10)
                        Next
                    End If
                    valore1 = CalcolaOrdinata(FunzioniInserite.Items(contafunzioni), 0, 1)  'intersezione con l'asse y
                    If Not Double.IsNaN(valore1) And Not Double.IsNegativeInfinity(valore1) And Not Double.IsPositiveInfinity(valore1) Then
                        coordY = Yassi - (valore1 * (altezza) / (YlimMax - YlimMin))
                        formGraphics.DrawString("(" & Format(valore1, risoluzione(Yrisol)) & ")", carattere, pennello, Xassi - 35, coordY)
                    End If
                End If
            Next
            FinestraGrafico.PictureGrafico.Image = ImmagineGrafico
        End If
    End Sub
    Public Shared Function risoluzione(ByVal resol As Double) As String  ' ritorna il formato con cui visualizzare i valori in base alla risoluzione
        Dim i As Short
        Dim util As Integer
        Dim formato As String
        formato = CStr(resol)
        util = formato.Length
        If resol < 0.5 Then
            If resol > 0.0001 Then
                For i = 0 To util
                    If formato(i) <> "0" And formato(i) <> "." And formato(i) <> "," Then
                        formato = formato.Remove(i, (util - i))
                        If i > 0 Then formato = formato.Substring(1)
                        formato = "0." & formato
                        i = util + 1
                    End If
                Next
            Else : formato = "e"
            End If
        Else
            If resol < 1000000 Then
                formato = "0.0"
            Else
                formato = "e"
            End If
        End If
        Return formato
    End Function

    Private Sub Nuovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuovo.Click
        If FinestraGrafico.Text = "" Or FinestraGrafico.IsDisposed Then 'sotto Mono una finestra chiusa conserva il titolo
            FinestraGrafico = New FormStudio()
            FinestraGrafico.MdiParent = Me
            FinestraGrafico.Text = "Grafici funzioni in elenco"
            FinestraGrafico.Show()
        End If
    End Sub

    Private Sub Apri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Apri.Click
        Dim Stream As System.IO.Stream
        ApriGrafico.Filter = "Immagine Bitmap  (*.bmp)|*.bmp|Immagine Jpeg (*.jpg)|*.jpg|Immagine GIF (*.gif)|*.gif"
        If ApriGrafico.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ApriGrafico.FileName <> "" Then
                Try
                    Stream = ApriGrafico.OpenFile()
                    FinestraGrafico.PictureGrafico.Image = Image.FromStream(Stream)
                Catch ex As Exception
                    If Not Stream Is Nothing Then Stream.Close()
                    MsgBox("Il file che si è tentato di aprire non è un immagine", MsgBoxStyle.Exclamation)
                End Try
            End If
        End If
    End Sub
    Private Sub StampaGrafico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaGrafico.Click
        Dim stampa As Printing.PrintController = GraficoDaStampare.PrintController
        DialogoStampaGrafici.Document = GraficoDaStampare
        If DialogoStampaGrafici.ShowDialog() = DialogResult.OK Then
            GraficoDaStampare.Print()
        End If
        GraficoDaStampare.PrintController = stampa 'sotto Mono il dialogo di stampa lascia al documento il proprio controller e l'anteprima stamperebbe
    End Sub
    Private Sub GraficoDaStampare_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles GraficoDaStampare.PrintPage
        Dim carattere As New Font("Times New Roman", 12)
        Dim pennello As New SolidBrush(Color.Black)
        Dim cont As Short
        Dim valore1 As String

        valore1 = Chr(32) + "Grafici delle funzioni: "
        If Espressioni Is Nothing Then
            valore1 = "Nessun grafico da stampare"
        Else
            For cont = 0 To NumeroFunzione - 1
                valore1 = valore1 + Espressioni(cont) + " , "
            Next

            valore1 = valore1 & " nell'intervallo (" & XlimMin & " , " & XlimMax & ")"
        End If
        e.Graphics.DrawString(valore1, carattere, pennello, 150, 30)
        e.Graphics.DrawImage(FinestraGrafico.PictureGrafico.Image, 0, 190)
    End Sub
    Private Sub AnteprimaStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnteprimaStampa.Click
        Dim stampa As Printing.PrintController = GraficoDaStampare.PrintController
        DialogoAnteprimaStampa.Document = GraficoDaStampare
        DialogoAnteprimaStampa.ShowDialog()
        GraficoDaStampare.PrintController = stampa 'sotto Mono l'anteprima lascia al documento il proprio controller e Stampa non stamperebbe
    End Sub
    Private Sub CalcVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcVal.Click
        Dim CalcolaFunz As New ValutaFunzioni
        CalcolaFunz.Show()
        CalcolaFunz.ElencoFunzioni.Items.AddRange(FunzioniInserite.Items)
    End Sub
    Private Sub ImpostaGrafico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpostaGrafico.Click
        FinestraDatiGrafico.Text = "Impostazioni grafico"
        FinestraDatiGrafico.ShowDialog(Me)
        DisegnaGrafici()
    End Sub
    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esci.Click
        Me.Close()
    End Sub
    Private Sub FinestraStudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinestraStudio.Click
        If FinestraGrafico.Text = "" Or FinestraGrafico.IsDisposed Then 'sotto Mono una finestra chiusa conserva il titolo
            FinestraGrafico = New FormStudio()
            FinestraGrafico.MdiParent = Me
            FinestraGrafico.Text = "Grafici funzioni in elenco"
            FinestraGrafico.Show()
        End If
        FinestraGrafico.BringToFront()
        FinestraGrafico.Show()
        DisegnaGrafici()
        Me.Menu = Me.MenuPrincipale
    End Sub
    Private Sub ModificaFunzione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaFunzione.Click
        Dim FormInserisci As New FormInserisci(FunzioniInserite.SelectedIndex)
        If FunzioniInserite.SelectedItem Is Nothing Then
        Else
            ModBool = True
            FormInserisci.TextBox1.Text = FunzioniInserite.SelectedItem
            FormInserisci.FunzColor.BackColor = FunctionColor(FunzioniInserite.SelectedIndex)
            FormInserisci.ShowDialog()
            If ModBool = False Then
                Dim indice As Integer = FunzioniInserite.SelectedIndex
                Dim spuntata As Boolean = FunzioniInserite.GetItemChecked(indice)
                FunzioniInserite.Items(FunzioniInserite.SelectedIndex) = Espressioni(FunzioniInserite.SelectedIndex) ' modifica una item nella checklist box nella posizione specificata
                FunzioniInserite.SetItemChecked(indice, spuntata) 'sotto Mono l'elemento sostituito perde la spunta
                RicalcolaGrafico(Espressioni)
                DisegnaGrafici()
            End If
        End If
        FormInserisci.Dispose()
    End Sub

    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About.Click
        Dim myabout As New AboutBox
        myabout.Show()
    End Sub
    Private Sub Guida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Guida.Click
        System.Windows.Forms.Help.ShowHelp(Me, HelpGrafici.HelpNamespace)
    End Sub
    Private Sub XtBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtBox.LostFocus
        Dim Errore As String
        EspresXt = XtBox.Text
        Errore = EspressioneOk(EspresXt, "b")
        If Errore <> "OK" Then
            MsgBox(Errore, MsgBoxStyle.Exclamation)
        Else
            EspresXt = Sostituisci(EspresXt, "b", "x")
            Errore = EspressioneOk(EspresXt, "x")
        End If
    End Sub
    Private Sub YtBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles YtBox.LostFocus

        Dim Errore As String
        EspresYt = YtBox.Text
        Errore = EspressioneOk(EspresYt, "b")
        If Errore <> "OK" Then
            MsgBox(Errore, MsgBoxStyle.Exclamation)
        Else
            EspresYt = Sostituisci(EspresYt, "b", "x")
            Errore = EspressioneOk(EspresYt, "x")
        End If
    End Sub

    Private Sub TminBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TminBox.LostFocus
        If IsNumeric(TminBox.Text) Then
            tmin = TminBox.Text
        Else
            MsgBox("Estremi di variazione di b non validi", MsgBoxStyle.Exclamation)
            TminBox.Text = tmin
        End If
    End Sub
    Private Sub TmaxBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmaxBox.LostFocus
        If IsNumeric(TmaxBox.Text) Then
            tmax = TmaxBox.Text
        Else
            MsgBox("Estremi di variazione di b non validi", MsgBoxStyle.Exclamation)
            TmaxBox.Text = tmax
        End If
    End Sub

    Private Sub VaiAFunzioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VaiAFunzioni.Click
        ParamFunzione = False
        DisegnaDerivata.Enabled = True
        Massimi.Enabled = True
        Intersezioni.Enabled = True
        CalcVal.Enabled = True
        FunzioniInserite.Visible = True
        XtBox.Visible = False
        XtLabel.Visible = False
        YtBox.Visible = False
        TminBox.Visible = False
        TmaxBox.Visible = False
        YtLabel.Visible = False
        TLabel.Visible = False
        VaiAParam.Enabled = True
        VaiAFunzioni.Enabled = False
        Label1.Text = FlabelE
    End Sub
    Private Sub VaiAParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VaiAParam.Click
        ParamFunzione = True
        ParamFunctionColor = Color.Black
        DisegnaDerivata.Enabled = False
        Massimi.Enabled = False
        Intersezioni.Enabled = False
        CalcVal.Enabled = False

        FunzioniInserite.Visible = False
        XtBox.Visible = True
        XtLabel.Visible = True
        YtBox.Visible = True
        TminBox.Visible = True
        TmaxBox.Visible = True
        YtLabel.Visible = True
        TLabel.Visible = True
        VaiAParam.Enabled = False
        VaiAFunzioni.Enabled = True
        TminBox.Text = tmin
        TmaxBox.Text = tmax
        Label1.Text = FlabelP
    End Sub

    Private Sub SalvaConNome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaConNome.Click
        On Error GoTo fineSalva
        Dim mystream As System.IO.FileStream
        If FinestraGrafico.PictureGrafico.Image Is Nothing Then
            MsgBox("Nessun grafico da salvare")
        Else
            SalvaGrafico.Filter = "Immagine Bitmap  (*.bmp)|*.bmp|Immagine Jpeg (*.jpg)|*.jpg|Immagine GIF (*.gif)|*.gif|Documento rich text (*.rtf)|*.rtf"
            If SalvaGrafico.ShowDialog() = DialogResult.OK Then
                mystream = SalvaGrafico.OpenFile
                Select Case SalvaGrafico.FilterIndex
                    Case 1
                        FinestraGrafico.PictureGrafico.Image.Save(mystream, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case 2
                        FinestraGrafico.PictureGrafico.Image.Save(mystream, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case 3
                        FinestraGrafico.PictureGrafico.Image.Save(mystream, System.Drawing.Imaging.ImageFormat.Gif)
                    Case 4
                        Clipboard.SetDataObject(FinestraGrafico.PictureGrafico.Image)
                        'il documento rich text contiene il grafico come immagine PNG in esadecimale
                        Dim immagine As New System.IO.MemoryStream
                        FinestraGrafico.PictureGrafico.Image.Save(immagine, System.Drawing.Imaging.ImageFormat.Png)
                        Dim documento As Byte() = System.Text.Encoding.ASCII.GetBytes("{\rtf1{\pict\pngblip\picw" & FinestraGrafico.PictureGrafico.Image.Width & "\pich" & FinestraGrafico.PictureGrafico.Image.Height & " " & BitConverter.ToString(immagine.ToArray()).Replace("-", "") & "}}")
                        mystream.Write(documento, 0, documento.Length)
                End Select
                mystream.Close()
            End If
        End If
fineSalva:
        If Not mystream Is Nothing Then mystream.Close()
        If Err.Description <> "" Then MsgBox("Errore. " + Err.Description)
    End Sub

    Private Sub SalvaExpr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaExpr.Click
        Dim cont As Integer
        If Espressioni Is Nothing Then Exit Sub
        SalvaGrafico.Filter = "Espressioni  (*.gab)|*.gab"
        If SalvaGrafico.ShowDialog() = DialogResult.OK Then
            For cont = 0 To Espressioni.Length - 2
                My.Computer.FileSystem.WriteAllText(SalvaGrafico.FileName, Espressioni(cont) & ";", cont <> 0)
            Next
        End If
    End Sub

    Private Sub ApriExpr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriExpr.Click
        Dim mytext As String
        Dim mystr As String
        Dim point1, point2 As Integer
        ApriGrafico.Filter = "Espressioni  (*.gab)|*.gab"
        If ApriGrafico.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ApriGrafico.FileName <> "" Then
                Try
                    mytext = My.Computer.FileSystem.ReadAllText(ApriGrafico.FileName, System.Text.Encoding.UTF8)
                    point1 = 0
                    Do
                        point2 = point1 + 1
                        point1 = InStr(point1 + 1, mytext, ";")
                        If point1 <> 0 Then
                            mystr = Strings.Left(Strings.Right(mytext, mytext.Length - point2 + 1), point1 - point2)
                            AggiungiFunzione(mystr)
                        End If
                    Loop While point1 <> 0
                Catch ex As Exception
                    MsgBox("Formato file non corretto", MsgBoxStyle.Exclamation)
                End Try
            End If
        End If
    End Sub
    Private Sub AggiungiFunzione(ByVal s As String)
        Dim a As Short
        Dim valore2 As Double
        Dim colore As Color
        Dim i As Short
        Dim GraphColor As KnownColor = KnownColor.Red
        XlimMin = FinestraDatiGrafico.Xmin.Text
        XlimMax = FinestraDatiGrafico.Xmax.Text
        Xrisol = CDbl(FinestraDatiGrafico.RisoluzioneX.Text)
        colore = Color.FromKnownColor(CType(GraphColor + 2 * NumeroFunzione, KnownColor))
        If s <> "" Then
            If Not FunzioniInserite.Items.Contains(s) Then       'Se s non è nell'elenco della checklistbox
                FunzioniInserite.Items.Add(Trim(s), CheckState.Checked)
                FunzioniInserite.Refresh() 'sotto Mono la nuova riga appare senza spunta finché l'elenco non viene ridisegnato
                EspressioniChecked = FunzioniInserite
                ReDim Preserve Espressioni(FunzioniInserite.Items.Count)    'aggiunge un elemento a espressioni
                Espressioni(FunzioniInserite.Items.Count - 1) = FunzioniInserite.Items(FunzioniInserite.Items.Count - 1)
                valore2 = XlimMin
                a = (XlimMax - XlimMin) / Xrisol
                ReDim FunctionValue(a - 1)
                Do
                    Dim Espressione As String = CalcolaOrdinata(s, valore2, 1) 'calcola le coordinate y dei punti
                    If Not Double.IsNaN(CDbl(Espressione)) Then FunctionValue(i) = CDbl(Espressione) 'se non ci sono errori nel calcolo di y assegna il valore a function value
                    valore2 = valore2 + Xrisol
                    If i < a - 1 Then i = i + 1
                Loop While Not (valore2 >= XlimMax)

                ReDim Preserve Funzioni(FunzioniInserite.Items.Count)      'aggiunge un elemento a funzioni
                ReDim Preserve FunctionColor(FunzioniInserite.Items.Count)
                FunctionColor(NumeroFunzione) = colore
                Funzioni(NumeroFunzione) = FunctionValue
                NumeroFunzione = NumeroFunzione + 1
            End If
            DerivataCalcolata = False
            DisegnaGrafici()
        Else
        End If
    End Sub

End Class
