''' <summary>
''' Menu Analisi grafica: derivate, massimi e minimi, intersezioni, valore in un punto, curve parametriche.
''' </summary>
Public Class AnalisiTest

    <Fact>
    Sub DisegnaDerivateTracciaLaDerivata()
        Dim f = Pulita()
        Aggiungi("x^2")
        Dim colore = Form1.FunctionColor(0)
        ' Before the click, the 5×5 pixel window around (-0.5; -1) has no pixel of the function's
        ' colour, since x^2 is 0.25 there. The derivative 2x, drawn in that colour, passes through
        ' it and through (0.5; 1).
        Assert.False(Passa(colore, -0.5, -1))
        f.DisegnaDerivata.PerformClick()
        Assert.True(Passa(colore, -0.5, -1))
        Assert.True(Passa(colore, 0.5, 1))
        ' Px(0.5) also works as the index into the derivative table because there is one sample
        ' per pixel column; 2·0.5 = 1 to one decimal.
        Assert.Equal(1.0, CDbl(Form1.DerivFunzioni(0)(Px(0.5))), 1)
    End Sub

    <Fact>
    Sub MassimiEMinimiTrovaESegnaIlMinimoOppureAvvisa()
        Dim f = Pulita()
        Aggiungi("x^2-1")
        ' Counts the non-white pixels in a 60×10 box just right of and below the minimum (0; -1),
        ' before the label is written there.
        Dim prima = Scritti(Px(0) + 2, Py(-1) + 2, 60, 10)
        Assert.Empty(Messaggi(Sub() f.Massimi.PerformClick()))
        ' x^2-1 has one extreme, stored as an (x, y) pair: x near 0, and y equal to -1 to three
        ' decimals.
        Assert.Equal(1, Form1.MaxMin(0).Length)
        Assert.Equal(0, CDbl(Form1.MaxMin(0)(0)(0)), 1)
        Assert.Equal(-1, CDbl(Form1.MaxMin(0)(0)(1)), 3)
        Assert.True(Scritti(Px(0) + 2, Py(-1) + 2, 60, 10) > prima + 10)
        Pulita()
        Aggiungi("x")
        ' y = x has no turning point, so the only outcome is the warning message.
        Assert.Equal({"Non sono presenti Max o Min nell'intervallo specificato"}, Messaggi(Sub() f.Massimi.PerformClick()))
    End Sub

    <Fact>
    Sub IntersezioniConGliAssiTrovaESegnaIPunti()
        Dim f = Pulita()
        Aggiungi("x^2-1")
        ' Two label areas: left of the y-axis at y = -1, where the y-intercept is marked, and just
        ' above the x-axis at x = 1.
        Dim prima = {Scritti(Px(0) - 35, Py(-1), 30, 12), Scritti(Px(1), Py(0) - 10, 40, 10)}
        ' Visto watches from another thread, so it catches the progress form that the computation
        ' opens and closes without yielding; a maximum above 0 proves that form appeared.
        Assert.True(Visto(Sub() Assert.Empty(Messaggi(Sub() f.Intersezioni.PerformClick()))) > 0)
        Dim punti = DirectCast(Form1.IntersectAxis(0), Double())
        Assert.Equal(2, punti.Length)
        ' The roots of x^2-1 come back in ascending order, -1 then 1, to two decimals.
        Assert.Equal(-1, punti(0), 2)
        Assert.Equal(1, punti(1), 2)
        Assert.True(Scritti(Px(0) - 35, Py(-1), 30, 12) > prima(0) + 10)
        Assert.True(Scritti(Px(1), Py(0) - 10, 40, 10) > prima(1) + 10)
        Pulita()
        Aggiungi("x^2+1")
        Dim origine = Scritti(Px(0), Py(0) - 10, 40, 10)
        Assert.Equal({"Non sono presenti intersezioni nell'intervallo specificato"}, Messaggi(Sub() f.Intersezioni.PerformClick()))
        ' x^2+1 gives the warning and leaves the area above the origin unchanged, so nothing is
        ' marked there.
        Assert.Equal(origine, Scritti(Px(0), Py(0) - 10, 40, 10))
    End Sub

    <Fact>
    Sub CalcolaFunzioneInUnPuntoEISuoiMessaggi()
        Dim f = Pulita()
        Aggiungi("x^2-1")
        f.CalcVal.PerformClick()
        ' ValutaFunzioni opens modeless, so it is already among the open forms when the click
        ' returns.
        Dim v = Application.OpenForms.OfType(Of ValutaFunzioni).Single()
        ' The checks run in order: selection first, then an empty value, then a non-numeric one.
        Assert.Equal({"Nessuna funzione selezionata"}, Messaggi(Sub() v.Calcola.PerformClick()))
        v.ElencoFunzioni.SelectedIndex = 0
        Assert.Equal({"Nessuna valore inserito"}, Messaggi(Sub() v.Calcola.PerformClick()))
        v.Valore.Text = "due"
        Assert.Equal({"Inserire un valore numerico"}, Messaggi(Sub() v.Calcola.PerformClick()))
        ' The comma is the decimal separator here: 2,5^2 - 1 = 5,25.
        v.Valore.Text = "2,5"
        Assert.Empty(Messaggi(Sub() v.Calcola.PerformClick()))
        Assert.Equal("5,25", v.ValoreCalcolato.Text)
        v.Chiudi.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of ValutaFunzioni))
    End Sub

    <Fact>
    Sub CurvaParametricaDisegnataPannelloEModi()
        Dim f = Pulita()
        Dim colore = Color.FromArgb(0, 128, 0)
        ' The answer is queued on a timer before Aggiungi opens the modal dialog, which would
        ' otherwise block the test.
        QuandoAperta(Of FormInserisci)(Sub(d)
                                           d.TabControl1.SelectedTab = d.TabPage2
                                           d.Xt.Text = "cos(b)"
                                           d.Yt.Text = "sin(b)"
                                           ' b runs over -3,2..3,2, a little more than 2π, so the
                                           ' circle closes.
                                           d.tmin.Text = "-3,2"
                                           d.tmax.Text = "3,2"
                                           RispondiColore(d.ColoreFunzione, colore)
                                           d.ColorPamMod.PerformClick()
                                           d.OKPamIns.PerformClick()
                                       End Sub)
        Assert.Empty(Messaggi(Sub() f.Aggiungi.PerformClick()))
        Assert.True(Form1.ParamFunzione)
        ' Parametric mode replaces the function list with the x(t), y(t) and range boxes and
        ' disables the analysis commands.
        Assert.True(f.XtBox.Visible And f.YtBox.Visible And f.TminBox.Visible And f.TmaxBox.Visible)
        Assert.False(f.FunzioniInserite.Visible)
        Assert.Equal("cos(b)", f.XtBox.Text)
        Assert.False(f.DisegnaDerivata.Enabled Or f.Massimi.Enabled Or f.Intersezioni.Enabled Or f.CalcVal.Enabled)
        ' The unit circle passes through (1; 0), (0; 1) and (-1; 0), but not through (1.5; 0).
        Assert.True(Passa(colore, 1, 0) And Passa(colore, 0, 1) And Passa(colore, -1, 0))
        Assert.False(Passa(colore, 1.5, 0))

        QuandoAperta(Of FormInserisci)(Sub(d)
                                           d.TextBox1.Text = "y"
                                           ' A y = f(x) entry, whether by OK or by Enter, shows
                                           ' one message and leaves the program in parametric
                                           ' mode.
                                           Assert.Single(Messaggi(Sub() d.OKIns.PerformClick()))
                                           Assert.True(Form1.ParamFunzione And f.XtBox.Visible)
                                           Assert.Single(Messaggi(Sub() Evento(d.TabControl1, "OnKeyUp", New KeyEventArgs(Keys.Enter))))
                                           Assert.True(Form1.ParamFunzione And f.XtBox.Visible)
                                           d.TabControl1.SelectedTab = d.TabPage2
                                           d.Xt.Text = "2*cos(b)"
                                           d.tmin.Text = ""
                                           ' An empty lower bound is rejected and the dialog stays
                                           ' open; NoIns then cancels it.
                                           Assert.Equal({"Estremi di variazione di b non validi"}, Messaggi(Sub() d.OKPamIns.PerformClick()))
                                           Assert.True(d.Visible)
                                           d.TabControl1.SelectedTab = d.TabPage1
                                           d.NoIns.PerformClick()
                                       End Sub)
        Messaggi(Sub() f.Aggiungi.PerformClick())
        ' After the cancel the first curve remains, stored with b written as x.
        Assert.Equal("cos(x)", Form1.EspresXt)
        f.TminBox.Text = "abc"
        Assert.Equal({"Estremi di variazione di b non validi"}, Messaggi(Sub() Evento(f.TminBox, "OnLostFocus", EventArgs.Empty)))
        ' A bad bound typed in the panel is reported when the box loses focus, and both the box
        ' and tmin go back to -3,2.
        Assert.Equal({-3.2, "-3,2"}, {Form1.tmin, f.TminBox.Text})

        f.XtBox.Text = "1,5*cos(b)"
        ' Expressions typed in the panel take effect when the box loses focus; the toolbar button
        ' then redraws the graph.
        Evento(f.XtBox, "OnLostFocus", EventArgs.Empty)
        Premi(f.DisegnaGrafico)
        Assert.True(Passa(colore, 1.5, 0))
        f.XtBox.Text = "b"
        f.YtBox.Text = "sqrt(b)"
        Evento(f.XtBox, "OnLostFocus", EventArgs.Empty)
        Evento(f.YtBox, "OnLostFocus", EventArgs.Empty)
        ' sqrt(b) is drawn only for b ≥ 0, so the curve still reaches (1; 1).
        Premi(f.DisegnaGrafico)
        Assert.True(Passa(colore, 1, 1))
        Assert.Equal(0, PixelIn(colore, 0, 0, Px(0) - 2, 1))

        ' Switching back to functions re-enables the analysis commands; switching to parametric
        ' again leaves Intersezioni disabled.
        f.VaiAFunzioni.PerformClick()
        Assert.False(Form1.ParamFunzione)
        Assert.True(f.FunzioniInserite.Visible And f.DisegnaDerivata.Enabled And f.Massimi.Enabled And f.VaiAParam.Enabled)
        Assert.False(f.XtBox.Visible Or f.VaiAFunzioni.Enabled)
        f.VaiAParam.PerformClick()
        Assert.True(Form1.ParamFunzione And f.XtBox.Visible And f.VaiAFunzioni.Enabled)
        Assert.False(f.FunzioniInserite.Visible Or f.Intersezioni.Enabled Or f.VaiAParam.Enabled)
    End Sub
End Class
