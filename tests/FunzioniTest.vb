''' <summary>
''' Pannello delle funzioni: Aggiungi, Elimina, Modifica, Apri/Salva espressioni.
''' </summary>
Public Class FunzioniTest

    <Fact>
    Sub AggiungiElencaCalcolaEDisegnaNelSuoColore()
        Dim f = Pulita()
        Dim colore As Color
        QuandoAperta(Of FormInserisci)(Sub(d)
                                           ' The colour answer is queued before ColorMod opens the
                                           ' colour dialog.
                                           RispondiColore(d.ColoreFunzione, Color.FromArgb(0, 128, 255))
                                           d.ColorMod.PerformClick()
                                           ' The FunzColor swatch shows the chosen colour, which
                                           ' the new function then keeps.
                                           colore = d.FunzColor.BackColor
                                           d.TextBox1.Text = "x^2 - 1"
                                           d.OKIns.PerformClick()
                                       End Sub)
        Dim testi = Messaggi(Sub() f.Aggiungi.PerformClick())
        Assert.Empty(testi)
        Assert.Equal(Color.FromArgb(0, 128, 255).ToArgb(), colore.ToArgb())
        ' Spaces are removed from the expression when it is stored.
        Assert.Equal({"x^2-1"}, f.FunzioniInserite.Items.Cast(Of String).ToArray())
        Assert.Equal("x^2-1", Form1.Espressioni(0))
        Assert.Equal(1, Form1.NumeroFunzione)
        Assert.Equal(colore.ToArgb(), Form1.FunctionColor(0).ToArgb())
        ' Ordinata reads the computed table: x^2-1 gives -1 at 0 and 3 at -2.
        Assert.Equal(-1, Ordinata(0, 0), 3)
        Assert.Equal(3, Ordinata(0, -2), 3)
        Assert.True(Pixel(colore) > 100)
        ' The picture box shows the same Bitmap object that the graph was drawn on.
        Assert.Same(Form1.ImmagineGrafico, Form1.FinestraGrafico.PictureGrafico.Image)
    End Sub

    <Fact>
    Sub AggiungiRadiceQuadrataDisegnaSoloDoveEReale()
        Dim f = Pulita()
        Assert.Empty(Aggiungi("x^(1/2)"))
        Assert.Equal({"x^(1/2)"}, f.FunzioniInserite.Items.Cast(Of String).ToArray())
        Assert.True(Passa(Form1.FunctionColor(0), 1, 1))
        ' x^(1/2) has no real value left of 0, so a 5-pixel strip around x = -1 has none of its
        ' colour over the full height.
        Assert.Equal(0, PixelIn(Form1.FunctionColor(0), Px(-1) - 2, 0, 5, Form1.altezza))
    End Sub

    <Fact>
    Sub AggiungiEspressioneErrataMostraMessaggioENonAggiunge()
        Dim f = Pulita()
        Dim testi = Aggiungi("2**x")
        ' Bad input gives one numbered message, and nothing is added.
        Assert.Equal({"1: Espressione non valida (sequenza caratteri ** non ammessa)"}, testi)
        Assert.Equal(0, f.FunzioniInserite.Items.Count)
        Assert.Equal(0, Form1.NumeroFunzione)
        ' With empty text the helper cancels instead of pressing OK, so no message appears.
        Assert.Empty(Aggiungi(""))
        Assert.Equal(0, f.FunzioniInserite.Items.Count)
    End Sub

    <Fact>
    Sub EliminaTogliePoloSpuntateELeAltreRestanoInOrdine()
        Dim f = Pulita()
        Aggiungi("x") : Aggiungi("2*x") : Aggiungi("3*x")
        Dim colori = Form1.FunctionColor.Take(3).ToArray()
        ' Elimina removes the checked items; unchecking 0 and 2 leaves only 2*x checked.
        f.FunzioniInserite.SetItemChecked(0, False)
        f.FunzioniInserite.SetItemChecked(2, False)
        f.Elimina.PerformClick()
        Assert.Equal({"x", "3*x"}, f.FunzioniInserite.Items.Cast(Of String).ToArray())
        Assert.Equal(2, Form1.NumeroFunzione)
        Assert.Equal({"x", "3*x"}, Form1.Espressioni.Take(2).ToArray())
        ' Colours move with their expressions: 3*x keeps its own colour, now at index 1.
        Assert.Equal(colori(2), Form1.FunctionColor(1))
        Assert.Equal(3, Ordinata(1, 1), 3)
    End Sub

    <Fact>
    Sub ModificaSostituisceLaFunzioneSelezionataERidisegna()
        Dim f = Pulita()
        Aggiungi("x") : Aggiungi("x^2")
        ' Modifica opens the dialog on the selected item with its text already filled in.
        f.FunzioniInserite.SelectedIndex = 1
        QuandoAperta(Of FormInserisci)(Sub(d)
                                           Assert.Equal("x^2", d.TextBox1.Text)
                                           d.TextBox1.Text = "x^3"
                                           d.OKIns.PerformClick()
                                       End Sub)
        Assert.Empty(Messaggi(Sub() f.ModificaFunzione.PerformClick()))
        Assert.Equal({"x", "x^3"}, f.FunzioniInserite.Items.Cast(Of String).ToArray())
        Assert.Equal("x^3", Form1.Espressioni(1))
        Assert.Equal(-1, Ordinata(1, -1), 3)
        Assert.True(Pixel(Form1.FunctionColor(1)) > 50)
    End Sub

    <Fact>
    Sub SalvaEApriEspressioni()
        Dim f = Pulita()
        Aggiungi("x^2-1") : Aggiungi("sin(x)")
        Dim file = Temporaneo("prova.gab")
        RispondiFile(f.SalvaGrafico, file)
        f.SalvaExpr.PerformClick()
        ' Each expression is written followed by a semicolon.
        Assert.Equal("x^2-1;sin(x);", IO.File.ReadAllText(file))
        Pulita()
        RispondiFile(f.ApriGrafico, file)
        Assert.Empty(Messaggi(Sub() f.ApriExpr.PerformClick()))
        Assert.Equal({"x^2-1", "sin(x)"}, f.FunzioniInserite.Items.Cast(Of String).ToArray())
        ' After Pulita clears everything, opening the file restores both functions; sin(1) is
        ' checked to two decimals.
        Assert.Equal(Math.Sin(1), Ordinata(1, 1), 2)
    End Sub
End Class
