''' <summary>
''' Le regole su cui poggiano i comandi: Module1 (controllo e calcolo delle espressioni, frazioni,
''' derivata simbolica), i formati di Form1.risoluzione e il disegno di DisegnaGraficiStudio.
''' </summary>
Public Class RegoleTest

    Private Shared Function Normalizza(ByVal espressione As String) As String
        Dim esito = EspressioneOk(espressione, "x")
        Return If(esito = "OK", espressione, esito)
    End Function

    <Fact>
    Sub EspressioneOkNormalizzaEDaIMessaggiNumerati()
        ' On success the expected result is the rewritten string, so EspressioneOk must return it
        ' normalised: spaces removed, implicit products given a `*` (`2x`, `xsin`, `)(`), `e^x`
        ' turned into `exp(x)` and `^^` collapsed to `^`.
        Assert.Equal("2*x", Normalizza("2x"))
        Assert.Equal("2*(x+1)", Normalizza(" 2 (x + 1) "))
        Assert.Equal("x*sin(x)", Normalizza("xsin(x)"))
        Assert.Equal("(x)*(x)", Normalizza("(x)(x)"))
        Assert.Equal("exp(x)", Normalizza("e^x"))
        Assert.Equal("2*exp(x)", Normalizza("2e^x"))
        Assert.Equal("2^x", Normalizza("2^^x"))
        ' Each kind of rejection has its own numbered message from 1 to 7, and the exact text is
        ' pinned, including the double space in message 2.
        Assert.Equal("1: Espressione non valida (sequenza caratteri *- non ammessa)", Normalizza("2*-x"))
        Assert.Equal("2: L'Espressione non può iniziare con  /", Normalizza("/x"))
        Assert.Equal("3: Espressione non valida", Normalizza("e"))
        Assert.Equal("4: Espressione non valida. Si ricorda di usare x come variabile", Normalizza("radice(x)"))
        Assert.Equal("5: Espressione non valida", Normalizza("y"))
        Assert.Equal("6: Ricontrollare le parentesi", Normalizza("(x+1"))
        Assert.Equal("7: Nessun carattere inserito", Normalizza("  "))
    End Sub

    <Fact>
    Sub CalcolaOrdinataPrecedenzeFunzioniPotenzeENotazioneScientifica()
        ' Every case uses 1 as the third argument of CalcolaOrdinata and converts the result to
        ' Double.
        Dim valore = Function(espressione As String, x As Double) CDbl(CalcolaOrdinata(espressione, x, 1))
        Assert.Equal(14, valore("2+3*4", 0))
        Assert.Equal(6, valore("2*(x+1)", 2))
        ' Division is left-associative: (2/2)/2 = 0.5, not 2/(2/2) = 2.
        Assert.Equal(0.5, valore("x/2/2", 2))
        ' Unary minus binds looser than `^`: -(2^2) = -4.
        Assert.Equal(-4, valore("-x^2", 2))
        ' `^` is right-associative: 2^(3^2) = 2^9 = 512, whereas (2^3)^2 would give 64.
        Assert.Equal(512, valore("2^3^2", 0))
        Assert.Equal(1, valore("sin(x)^2+cos(x)^2", 0.7), 12)
        Assert.Equal(2, valore("log(100)", 0), 12)
        Assert.Equal(Math.E, valore("exp(x)", 1), 12)
        ' A negative base with an odd-denominator fractional exponent gives the real root:
        ' (-8)^(1/3) = -2, and (-8)^(2/3) = (-2)^2 = 4.
        Assert.Equal(-2, valore("(-8)^(1/3)", 0), 12)
        Assert.Equal(4, valore("(-8)^(2/3)", 0), 12)
        Assert.Equal(-Math.Pow(2, 1 / 3), valore("x^(1/3)", -2), 12)
        Assert.Equal(2000, valore("2e3", 0))
        ' The comma is the decimal separator and e-notation is accepted: 1,5e-2 = 0.015, times 2
        ' gives 0.03.
        Assert.Equal(0.03, valore("1,5e-2*2", 0), 12)
        Assert.Equal(2, valore("sqrt(x)", 4))
        Assert.True(Double.IsNaN(valore("sqrt(x)", -2)))
        Assert.True(Double.IsNaN(valore("ln(x)", -2)))
        Assert.Equal(2, valore("2*((x-1)^(1/2))", 2))
        ' At x = -1 each of these, including even roots written as `^(1/2)` or `^0,5`, must come
        ' out as NaN rather than as a number.
        For Each espressione In {"(-4)^(1/2)", "x^0,5", "(sqrt(x))", "2*((x-1)^(1/2))"}
            Assert.True(Double.IsNaN(valore(espressione, -1)), espressione)
        Next
    End Sub

    <Fact>
    Sub FrazioniDaDecimaliEPeriodici()
        Dim n, d As Decimal
        ' n and d receive the fraction. The pinned outputs are not all in lowest terms: 0.12 gives
        ' 3/25, but 0.375 stays 375/1000.
        ConvertiDaDecimale_aFrazione(0.12D, n, d)
        Assert.Equal({3D, 25D}, {n, d})
        ConvertiDaDecimale_aFrazione(0.375D, n, d)
        Assert.Equal({375D, 1000D}, {n, d})
        ConvertiDaDecimale_aFrazione(3D, n, d)
        Assert.Equal({3D, 1D}, {n, d})
        ' For a repeating decimal the integer part is folded into the numerator and the sign goes
        ' on it. 1/6 = 0.1(6) gives 15/90, and -7/6 = -1.1(6) gives -(90 + 15)/90 = -105/90.
        ConvertiDaDecimale_aFrazione(1D / 6D, n, d)
        Assert.Equal({15D, 90D}, {n, d})
        ConvertiDaDecimale_aFrazione(-7D / 6D, n, d)
        Assert.Equal({-105D, 90D}, {n, d})
        ConvertiDaDecimale_aFrazione(-1D / 6D, n, d)
        Assert.Equal({-15D, 90D}, {n, d})
        Dim periodo = "", antiperiodo = ""
        n = 2D / 7D
        ' The Decimal 2/7 = 0.285714285714… is passed as text, and the period found is 285714 with
        ' no antiperiod. Nine per period digit gives 285714/999999.
        Assert.True(ValutaNumeroPeriodico(CStr(n), n, d, periodo, antiperiodo))
        Assert.Equal({"285714", ""}, {periodo, antiperiodo})
        Assert.Equal({285714D, 999999D}, {n, d})
        ' A terminating decimal returns False.
        Assert.False(ValutaNumeroPeriodico("0,125", n, d, periodo, antiperiodo))
    End Sub

    <Fact>
    Sub FormatiDiRisoluzione()
        ' Form1.risoluzione returns a Format pattern chosen from the size of the resolution. In
        ' these cases 0.7 and 0.05 give one decimal, 0.007 gives two, and both 0.00005 and 2000000
        ' give scientific notation with six decimals.
        Dim mostra = Function(valore As Double, risoluzione As Double) Format(valore, Form1.risoluzione(risoluzione))
        Assert.Equal("1,2", mostra(1.23456, 0.7))
        Assert.Equal("1,2", mostra(1.23456, 0.05))
        Assert.Equal("1,23", mostra(1.23456, 0.007))
        Assert.Equal("1,234560e+000", mostra(1.23456, 0.00005))
        Assert.Equal("1,234500e+003", mostra(1234.5, 2000000.0))
    End Sub

    <Fact>
    Sub DerivataSimbolica()
        ' The derivative must itself pass EspressioneOk and match 6x - 2 to 9 digits at every
        ' sample point.
        Dim derivata = CalcolaDerivataSimbolica("3*x^2-2*x+1", 1, "x")
        Assert.Equal("OK", EspressioneOk(derivata, "x"))
        For Each x In {-2.0, -0.5, 0, 1, 3.25}
            Assert.Equal(6 * x - 2, CDbl(CalcolaOrdinata(derivata, x, 1)), 9)
        Next
        Dim pendenza = Function(espressione As String, x As Double) CDbl(CalcolaOrdinata(CalcolaDerivataSimbolica(espressione, 1, "x"), x, 1))
        Assert.Equal(1 + Math.Sin(0.7), pendenza("x-cos(x)", 0.7), 9)
        Assert.Equal(1 - 2 * 0.7, pendenza("x-(x^2)", 0.7), 9)
        ' This case checks the quotient rule: d/dx 2/sin x = -2·cos x / sin² x.
        Assert.Equal(-2 * Math.Cos(0.7) / Math.Sin(0.7) ^ 2, pendenza("2/sin(x)", 0.7), 9)
        Assert.Equal(0.5, pendenza("ln(x+1)", 1), 9)
    End Sub

    <Fact>
    Sub DisegnaGraficiStudioDisegnaFunzioneEAssiInFlag()
        Principale()
        ' The arguments give a 300×200 image over x and y from -2 to 2. That puts the origin at
        ' pixel (150, 100), with 75 px per unit on x and 50 px per unit on y.
        Form1.DisegnaGraficiStudio("x^2-1", 200, 300, 2, -2, 2, -2)
        Dim immagine = Form1.ImmagineGrafico
        Assert.Equal(New Size(300, 200), immagine.Size)
        Assert.Equal(Color.White.ToArgb(), immagine.GetPixel(5, 5).ToArgb())
        ' Both axes are drawn in ColoreY's colour: (150, 20) lies on the y axis and (20, 100) on
        ' the x axis.
        Dim asse = Form1.FinestraDatiGrafico.ColoreY.BackColor.ToArgb()
        Assert.Equal(asse, immagine.GetPixel(150, 20).ToArgb())
        Assert.Equal(asse, immagine.GetPixel(20, 100).ToArgb())
        ' The search covers a 5×5 neighbourhood, so the curve may be off by up to 2 pixels.
        Dim rosso = Function(x As Integer, y As Integer) Enumerable.Range(x - 2, 5).Any(Function(i) Enumerable.Range(y - 2, 5).Any(Function(j) immagine.GetPixel(i, j).ToArgb() = Color.Red.ToArgb()))
        ' The vertex (0, -1) maps to row 100 + 50 = 150, and the roots x = ±1 map to columns 150 ±
        ' 75 on row 100. Point (150, 60) is y = 0.8, where the curve does not pass.
        Assert.True(rosso(150, 150))
        Assert.True(rosso(225, 100))
        Assert.True(rosso(75, 100))
        Assert.False(rosso(150, 60))
        Form1.DisegnaGraficiStudio("sqrt(x)", 200, 300, 2, -2, 2, -2)
        ' Columns 0–144 are x < 0, where sqrt is NaN, and no red may appear on the top row there.
        Assert.Equal(0, Enumerable.Range(0, 145).Count(Function(x) Form1.ImmagineGrafico.GetPixel(x, 0).ToArgb() = Color.Red.ToArgb()))
    End Sub
End Class
