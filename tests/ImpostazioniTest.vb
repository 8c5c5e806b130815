''' <summary>
''' File > Impostazioni grafico (e doppio clic sul grafico): la finestra Dati_grafico.
''' </summary>
Public Class ImpostazioniTest

    ''' <summary>
    ''' The dialog validates and applies a value when its box loses focus, so setting Text alone is
    ''' not enough.
    ''' </summary>
    Private Shared Sub Scrivi(ByVal casella As TextBox, ByVal testo As String)
        casella.Text = testo
        Evento(casella, "OnLostFocus", EventArgs.Empty)
    End Sub

    <Fact>
    Sub OKApplicaNuoviLimitiERisoluzioneERidisegna()
        Dim f = Pulita()
        Aggiungi("x^2")
        ' Queued before ImpostaGrafico opens the modal settings dialog.
        QuandoAperta(Of Dati_grafico)(Sub(d)
                                          Assert.Equal("Impostazioni grafico", d.Text)
                                          Scrivi(d.Xmin, "-4")
                                          Scrivi(d.Xmax, "4")
                                          Scrivi(d.Ymin, "-1")
                                          Scrivi(d.Ymax, "20")
                                          d.Accetta.PerformClick()
                                      End Sub)
        Assert.Empty(Messaggi(Sub() f.ImpostaGrafico.PerformClick()))
        ' Accetta hides the dialog, and Form1 keeps the same instance for reuse.
        Assert.False(Form1.FinestraDatiGrafico.Visible)
        Assert.Equal({-4.0, 4, -1, 20}, {Form1.XlimMin, Form1.XlimMax, Form1.YlimMin, Form1.YlimMax})
        ' Step per pixel: the x range 4 - (-4) = 8 spread over larghezza columns, and the y range
        ' 20 - (-1) = 21 spread over altezza rows.
        Assert.Equal(8 / Form1.larghezza, Form1.Xrisol, 9)
        Assert.Equal(21 / Form1.altezza, Form1.Yrisol, 9)
        ' Sample 0 is at x = -4, so x^2 gives 16.
        Assert.Equal(16, CDbl(Form1.Funzioni(0)(0)), 3)
        ' With Ymax at 20, the point (3; 9) now lies inside the graph.
        Assert.True(Passa(Form1.FunctionColor(0), 3, 9))
    End Sub

    <Fact>
    Sub AnnullaRimetteIColoriELimiteErratoRimetteILimiti()
        Dim f = Pulita()
        Aggiungi("x")
        ' The double click below shows this same dialog instance again.
        Dim d = Form1.FinestraDatiGrafico
        Dim coloreX = d.ColoreX.BackColor
        QuandoAperta(Of Dati_grafico)(Sub(dati)
                                          dati.TabControl1.SelectedIndex = 1
                                          RispondiColore(dati.AssiColor, Color.Yellow)
                                          dati.ColoreSfondoGrafico.PerformClick()
                                          dati.TabControl1.SelectedIndex = 2
                                          RispondiColore(dati.AssiColor, Color.Blue)
                                          dati.Xcolor.PerformClick()
                                          Assert.Equal(Color.Blue.ToArgb(), dati.ColoreX.BackColor.ToArgb())
                                          ' A non-numeric bound shows a message, and both x boxes
                                          ' go back to their last valid values.
                                          Assert.Equal({"Valori massimo o minimi di x non validi"}, Messaggi(Sub() Scrivi(dati.Xmax, "3a")))
                                          Assert.Equal({"2", "-2"}, {dati.Xmax.Text, dati.Xmin.Text})
                                          Assert.Equal({"Valori massimo o minimo di y non validi"}, Messaggi(Sub() Scrivi(dati.Ymin, "(")))
                                          Assert.Equal({"2", "-2"}, {dati.Ymax.Text, dati.Ymin.Text})
                                          ' Setting Xmax equal to Xmin leaves no interval, so it
                                          ' is refused.
                                          Assert.Equal({"Intervallo scelto troppo piccolo per rappresentare la funzione"}, Messaggi(Sub() Scrivi(dati.Xmax, "-2")))
                                          ' The dot is not the decimal separator here, so -.5 is
                                          ' read as -5, which is below Xmax and accepted.
                                          Assert.Empty(Messaggi(Sub() Scrivi(dati.Xmin, "-.5")))
                                          Assert.Equal("-5", dati.Xmin.Text)
                                          Scrivi(dati.Xmin, "-2")
                                          Scrivi(dati.Xmax, "2")
                                          ' Fine closes without applying, so the colour changes
                                          ' made above are dropped.
                                          dati.Fine.PerformClick()
                                      End Sub)
        ' Double-clicking the graph opens the same settings dialog.
        Messaggi(Sub() Evento(Form1.FinestraGrafico.PictureGrafico, "OnDoubleClick", EventArgs.Empty))
        Assert.False(d.Visible)
        Assert.Equal(coloreX.ToArgb(), d.ColoreX.BackColor.ToArgb())
        Assert.Equal(-2, Form1.XlimMin)
        Premi(f.DisegnaGrafico)
        ' The yellow background was not applied, so the redrawn corner is still white.
        Assert.Equal(Color.White.ToArgb(), Form1.ImmagineGrafico.GetPixel(5, 5).ToArgb())
    End Sub

    <Fact>
    Sub GrigliaColoriIntervalliCarattereERisoluzioneMassima()
        Dim f = Pulita()
        ' x+10 stays above the -2..2 y range, so no curve pixel covers the grid, axes and labels
        ' counted below.
        Aggiungi("x+10")
        Dim sfondo = Color.FromArgb(255, 255, 200)
        Dim carattere = Form1.FinestraDatiGrafico.EtichetteFont.Font
        QuandoAperta(Of Dati_grafico)(
            Sub(d)
                d.CheckBoxGriglia.Checked = False
                ' CheckBox.OnClick toggles Checked, so unchecking the box first makes the
                ' simulated click turn the grid on.
                Evento(d.CheckBoxGriglia, "OnClick", EventArgs.Empty)
                Assert.True(Form1.GrigliaOn)
                d.TabControl1.SelectedIndex = 1
                RispondiColore(d.AssiColor, Color.Green) : d.GridColorButton.PerformClick()
                RispondiColore(d.AssiColor, sfondo) : d.ColoreSfondoGrafico.PerformClick()
                d.TabControl1.SelectedIndex = 2
                RispondiColore(d.AssiColor, Color.Blue) : d.Xcolor.PerformClick()
                RispondiColore(d.AssiColor, Color.Red) : d.Ycolor.PerformClick()
                d.IntervalliX.Text = "4"
                QuandoAperto(d.EtichetteFont, Sub(c)
                                                  Dim dimensioni = Interno(Of ListBox)(c, "fontsizeListBox")
                                                  ' Selects size 14 in the font dialog's size list and
                                                  ' confirms.
                                                  dimensioni.SelectedIndex = dimensioni.Items.Cast(Of Object).ToList().FindIndex(Function(v) v.ToString() = "14")
                                                  Interno(Of Button)(c, "okButton").PerformClick()
                                              End Sub)
                d.Carattere.PerformClick()
                Assert.Equal(14, d.AssiFont.Font.Size)

                d.RisoluzioneX.Text = "0,1"
                d.CheckBoxRisol.Checked = False
                ' Turning maximum resolution on sets the step to one pixel, here an x range of 4
                ' over larghezza, and locks both resolution boxes.
                Evento(d.CheckBoxRisol, "OnClick", EventArgs.Empty)
                Assert.Equal(4 / Form1.larghezza, CDbl(d.RisoluzioneX.Text), 9)
                Assert.False(d.RisoluzioneX.Enabled Or d.RisoluzioneY.Enabled)
                Evento(d.CheckBoxRisol, "OnClick", EventArgs.Empty)
                Assert.True(d.RisoluzioneX.Enabled)
                ' A step below 0.000001 is refused and replaced by 0.000001.
                Assert.Equal({"Risoluzione troppo bassa. Impostarne un'altra"}, Messaggi(Sub() Scrivi(d.RisoluzioneY, "0,00000001")))
                Assert.Equal(0.000001, CDbl(d.RisoluzioneY.Text))
                ' Invalid text is refused, and the box shows the current Xrisol again.
                Assert.Equal({"Risoluzione non valida"}, Messaggi(Sub() Scrivi(d.RisoluzioneX, "abc")))
                Assert.Equal(Form1.Xrisol, CDbl(d.RisoluzioneX.Text), 9)
                Scrivi(d.Ymax, "2")
                d.Accetta.PerformClick()
            End Sub)
        Messaggi(Sub() f.ImpostaGrafico.PerformClick())
        Try
            Assert.Equal(sfondo.ToArgb(), Form1.ImmagineGrafico.GetPixel(5, 5).ToArgb())
            ' Checks grid pixels in the row a tenth of the height down, and the axis colours along
            ' row Yassi and column Xassi.
            Assert.True(PixelIn(Color.Green, 0, Form1.altezza \ 10, Form1.larghezza, 1) > 100)
            Assert.True(PixelIn(Color.Blue, 0, Form1.Yassi, Form1.larghezza, 1) > Form1.larghezza \ 2)
            Assert.True(PixelIn(Color.Red, Form1.Xassi, 0, 1, Form1.altezza) > Form1.altezza \ 2)
            ' The x labels are drawn in the axis blue, below the axis near x = -1. Pixels are
            ' counted where blue exceeds red by more than 100, rather than matching an exact
            ' colour.
            Assert.True(Conta(Function(c) CInt(c.B) - c.R > 100, Px(-1), Form1.Yassi + 4, 36, 20) > 50)
        Finally
            ' Puts the grid, colours, intervals and font back so later tests start from the
            ' defaults; the click toggles the grid off again.
            QuandoAperta(Of Dati_grafico)(
                Sub(d)
                    Evento(d.CheckBoxGriglia, "OnClick", EventArgs.Empty)
                    d.TabControl1.SelectedIndex = 1
                    RispondiColore(d.AssiColor, Color.White) : d.ColoreSfondoGrafico.PerformClick()
                    d.IntervalliX.Text = "10"
                    d.EtichetteFont.Font = carattere
                    d.GridColor.BackColor = Color.Black
                    d.ColoreX.BackColor = SystemColors.ControlText
                    d.ColoreY.BackColor = SystemColors.ControlText
                    d.Accetta.PerformClick()
                End Sub)
            Messaggi(Sub() f.ImpostaGrafico.PerformClick())
        End Try
    End Sub
End Class
