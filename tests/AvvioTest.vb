Public Class AvvioTest

    <Fact>
    Sub AvvioMostraFinestraPrincipaleMenuGraficoEtichetteItaliane()
        Dim f = Principale()
        Assert.True(f.Visible)
        Assert.True(f.IsMdiContainer)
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
    End Sub
End Class
