''' <summary>
''' Zoom dal menu e dalla barra, zoom a finestra, Centra e Disegna, finestra del grafico.
''' </summary>
Public Class ZoomTest

    ''' <summary>
    ''' Xrisol must equal the x span divided by the drawing width, and the Xmin text box must show
    ''' the new minimum.
    ''' </summary>
    Private Shared Sub Limiti(ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double)
        Assert.Equal({xmin, xmax, ymin, ymax}, {Form1.XlimMin, Form1.XlimMax, Form1.YlimMin, Form1.YlimMax})
        Assert.Equal((xmax - xmin) / Form1.larghezza, Form1.Xrisol, 9)
        Assert.Equal(CStr(xmin), Form1.FinestraDatiGrafico.Xmin.Text)
    End Sub

    <Fact>
    Sub ZoomInEZoomOutDalMenuDimezzanoERaddoppianoERicalcolano()
        Dim f = Pulita()
        Aggiungi("x^2")
        Assert.True(Visto(Sub() f.ZoomIn.PerformClick()) > 0)
        Limiti(-1, 1, -1, 1)
        ' Funzioni(0)(0) holds the value at the left edge. With x^2 and a left limit of -1 that is
        ' 1; after two zoom-outs the limits are ±4 and the value is 16.
        Assert.Equal(1, Ordinata(0, -1), 3)
        Assert.Equal(1, CDbl(Form1.Funzioni(0)(0)), 3)
        Assert.True(Visto(Sub() f.ZoomOut.PerformClick()) > 0)
        f.ZoomOut.PerformClick()
        Limiti(-4, 4, -4, 4)
        Assert.Equal(16, CDbl(Form1.Funzioni(0)(0)), 3)
        Assert.True(Passa(Form1.FunctionColor(0), 1.5, 2.25))
    End Sub

    <Fact>
    Sub PulsantiDiZoomDellaBarra()
        Dim f = Pulita()
        Aggiungi("x^2")
        ' Ingrandisci halves both spans and Allarga doubles them. The X and Y variants change only
        ' their own axis and leave the other unchanged.
        Premi(f.Ingrandisci) : Limiti(-1, 1, -1, 1)
        Assert.Equal(1, CDbl(Form1.Funzioni(0)(0)), 3)
        Premi(f.Allarga) : Premi(f.Allarga) : Limiti(-4, 4, -4, 4)
        Premi(f.IngrandisciX) : Limiti(-2, 2, -4, 4)
        Premi(f.AllargaX) : Limiti(-4, 4, -4, 4)
        Premi(f.IngrandisciY) : Limiti(-4, 4, -2, 2)
        Assert.Equal(4 / Form1.altezza, Form1.Yrisol, 9)
        Premi(f.AllargaY) : Limiti(-4, 4, -4, 4)
        Assert.True(Passa(Form1.FunctionColor(0), 1.5, 2.25))
    End Sub

    <Fact>
    Sub ZoomAFinestraPortaILimitiAlRettangoloOAvvisa()
        Dim f = Pulita()
        Aggiungi("x^2")
        ' Pressing ZoomFinestra with no rectangle selected yields exactly one message.
        Assert.Single(Messaggi(Sub() Premi(f.ZoomFinestra)))
        Dim area = Form1.FinestraGrafico.PictureGrafico
        Mouse(area, "OnMouseDown", Px(-1), Py(1))
        Mouse(area, "OnMouseMove", Px(0), Py(0))
        Mouse(area, "OnMouseMove", Px(1), Py(-1))
        Mouse(area, "OnMouseUp", Px(1), Py(-1))
        Premi(f.ZoomFinestra)
        ' The limits are rounded to 2 places because the drag is made in whole pixels.
        Assert.Equal({-1, 1, -1, 1}, {Form1.XlimMin, Form1.XlimMax, Form1.YlimMin, Form1.YlimMax}.Select(Function(v) Math.Round(v, 2)))
        Assert.False(Form1.ZoomRequest)
        Assert.Equal(Form1.risoluzione(Form1.Xrisol), Form1.risoluzione(Form1.Yrisol))
        Assert.Equal(1, CDbl(Form1.Funzioni(0)(0)), 1)
        ' Dragging from bottom-right to top-left must still yield ordered limits.
        Mouse(area, "OnMouseDown", Px(0.5), Py(-0.5))
        Mouse(area, "OnMouseMove", Px(-0.5), Py(0.5))
        Mouse(area, "OnMouseUp", Px(-0.5), Py(0.5))
        Premi(f.ZoomFinestra)
        Assert.Equal({-0.5, 0.5, -0.5, 0.5}, {Form1.XlimMin, Form1.XlimMax, Form1.YlimMin, Form1.YlimMax}.Select(Function(v) Math.Round(v, 2)))
    End Sub

    <Fact>
    Sub CentraRiportaILimitiEDisegnaRidisegna()
        Dim f = Pulita()
        Aggiungi("x^2")
        Premi(f.Ingrandisci)
        ' CentraAssi restores ±2 even after zooming in, so the left-edge value of x^2 is (-2)^2 =
        ' 4.
        Premi(f.CentraAssi)
        Limiti(-2, 2, -2, 2)
        Assert.Equal(4, CDbl(Form1.Funzioni(0)(0)), 3)
        Dim prima = Form1.ImmagineGrafico
        Premi(f.DisegnaGrafico)
        Assert.NotSame(prima, Form1.ImmagineGrafico)
        Assert.Same(Form1.ImmagineGrafico, Form1.FinestraGrafico.PictureGrafico.Image)
        Assert.True(Passa(Form1.FunctionColor(0), 1, 1))
    End Sub

    <Fact>
    Sub FinestraDelGraficoCoordinateBarreEGriglia()
        Dim f = Pulita()
        Aggiungi("x")
        Dim g = Form1.FinestraGrafico
        ' Pending paint messages are processed first, because the check below reads the real
        ' screen.
        Application.DoEvents()
        Mouse(g.PictureGrafico, "OnMouseMove", Px(1), Py(0))
        Dim schermo As New Bitmap(280, 18)
        Using s = Graphics.FromImage(schermo)
            s.CopyFromScreen(g.PictureGrafico.PointToScreen(New Point(8, 18)), Point.Empty, schermo.Size)
        End Using
        ' The hover over (1, 0) must paint more than 100 strongly blue pixels, where blue exceeds
        ' red by more than 100, in the 280×18 strip at (8, 18) of the picture box.
        Dim blu = Enumerable.Range(0, 280 * 18).Select(Function(i) schermo.GetPixel(i Mod 280, i \ 280)).Count(Function(c) CInt(c.B) - c.R > 100)
        Assert.True(blu > 100)

        g.OnScroll.PerformClick()
        Assert.True(g.HScrollBarFunz.Visible And g.VScrollBarFunz.Visible)
        ' A small step moves the window one pixel right, which is one Xrisol. For y = x the
        ' left-edge value then equals the new XlimMin.
        Scorri(g.HScrollBarFunz, ScrollEventType.SmallIncrement)
        Assert.Equal(-2 + Form1.Xrisol, Form1.XlimMin, 9)
        Assert.Equal(-2 + Form1.Xrisol, CDbl(Form1.Funzioni(0)(0)), 9)
        ' A large step moves the window 10 pixels left: -2 + 1 - 10 gives -2 - 9·Xrisol.
        Scorri(g.HScrollBarFunz, ScrollEventType.LargeDecrement)
        Assert.Equal(-2 - 9 * Form1.Xrisol, Form1.XlimMin, 9)
        Assert.Equal(-2 - 9 * Form1.Xrisol, CDbl(Form1.Funzioni(0)(0)), 9)
        Scorri(g.VScrollBarFunz, ScrollEventType.SmallIncrement)
        Assert.Equal(2 - Form1.Yrisol, Form1.YlimMax, 9)
        Aggiungi("sqrt(x)")
        Scorri(g.HScrollBarFunz, ScrollEventType.LargeDecrement)
        ' After scrolling left, the top row left of the y axis (x < 0) must hold no pixel in the
        ' colour of sqrt(x).
        Assert.Equal(0, PixelIn(Form1.FunctionColor(1), 0, 0, Px(0) - 2, 1))
        g.OffScroll.PerformClick()
        Assert.False(g.HScrollBarFunz.Visible Or g.VScrollBarFunz.Visible)

        ' The row a tenth of the way down is where the test expects grid pixels when the grid is
        ' on, and no black pixels when it is off.
        Dim riga = Form1.altezza \ 10
        g.GrigliaONOFF.PerformClick()
        Assert.True(Form1.GrigliaOn And Form1.FinestraDatiGrafico.CheckBoxGriglia.Checked)
        Assert.True(PixelIn(Form1.FinestraDatiGrafico.GridColor.BackColor, 0, riga, Form1.Xassi - 10, 1) > 100)
        g.GrigliaONOFF.PerformClick()
        Assert.False(Form1.GrigliaOn)
        Assert.True(PixelIn(Color.Black, 0, riga, Form1.Xassi - 10, 1) = 0)
    End Sub

    Private Shared Sub Mouse(ByVal area As Control, ByVal nome As String, ByVal x As Integer, ByVal y As Integer)
        ' The event is a single left-button click at the given pixel, passed to Evento with the
        ' On* handler's name, so the tests drive the control without real mouse input.
        Evento(area, nome, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Shared Sub Scorri(ByVal barra As ScrollBar, ByVal tipo As ScrollEventType)
        ' The scroll event is built with the bar's current value, so only the event type decides
        ' how far the view moves.
        Evento(barra, "OnScroll", New ScrollEventArgs(tipo, barra.Value))
    End Sub
End Class
