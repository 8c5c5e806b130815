''' <summary>
''' File: Apri un'immagine, Salva con nome, Anteprima di stampa e Stampa sulla stampante PDF.
''' </summary>
Public Class FileTest

    <Fact>
    Sub ApriMostraUnImmagineOAvvisaSeNonLo()
        Dim f = Pulita()
        ' Temporaneo gives a path in a new empty folder, so the file dialog has no other images to
        ' preview.
        Dim immagine = Temporaneo("prova_apri.bmp")
        Using b As New Bitmap(30, 20)
            b.Save(immagine, Imaging.ImageFormat.Bmp)
        End Using
        ' Queues the dialog answer before Apri opens the dialog.
        RispondiFile(f.ApriGrafico, immagine)
        Assert.Empty(Messaggi(Sub() f.Apri.PerformClick()))
        ' The picture box shows the opened image at its own 30×20 size.
        Assert.Equal(New Size(30, 20), Form1.FinestraGrafico.PictureGrafico.Image.Size)

        Dim testo = Temporaneo("prova_testo.bmp")
        ' A text file under a .bmp name: the extension alone does not make it an image.
        IO.File.WriteAllText(testo, "non sono un'immagine")
        RispondiFile(f.ApriGrafico, testo)
        Assert.Equal({"Il file che si è tentato di aprire non è un immagine"}, Messaggi(Sub() f.Apri.PerformClick()))
    End Sub

    <Fact>
    Sub SalvaConNomeInBmpJpegEGifEAnnullaNonScrive()
        Dim f = Pulita()
        Aggiungi("x")
        Dim file = ""
        For Each tipo In {1, 2, 3}
            ' tipo 1, 2 and 3 pick the bmp, jpg and gif filters in the dialog's type list.
            file = Temporaneo("prova_grafico." & {"bmp", "jpg", "gif"}(tipo - 1))
            RispondiFile(f.SalvaGrafico, file, tipo)
            Assert.Empty(Messaggi(Sub() f.SalvaConNome.PerformClick()))
            Using letta = Image.FromFile(file)
                ' Formats are compared by Guid, because RawFormat is a different ImageFormat
                ' instance from the static ones.
                Assert.Equal({Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Gif}(tipo - 1).Guid, letta.RawFormat.Guid)
                Assert.Equal(Form1.ImmagineGrafico.Size, letta.Size)
            End Using
        Next
        IO.File.Delete(file) ' la sua cartella, in cui il dialogo si riapre, resta vuota
        Dim rtf = Temporaneo("prova_grafico.rtf")
        ' Type 4 writes RTF: a header with a PNG picture group, then the image as hex after the
        ' first space.
        RispondiFile(f.SalvaGrafico, rtf, 4)
        Assert.Empty(Messaggi(Sub() f.SalvaConNome.PerformClick()))
        Dim documento = IO.File.ReadAllText(rtf)
        Assert.StartsWith("{\rtf1{\pict\pngblip", documento)
        Dim esadecimale = documento.Substring(documento.IndexOf(" ") + 1).TrimEnd("}"c)
        ' Each pair of hex digits becomes one byte, for example "ff" → 255, and the bytes are read
        ' back as an image.
        Using letta = Image.FromStream(New IO.MemoryStream(Enumerable.Range(0, esadecimale.Length \ 2).Select(Function(i) Convert.ToByte(esadecimale.Substring(2 * i, 2), 16)).ToArray()))
            Assert.Equal(Form1.ImmagineGrafico.Size, letta.Size)
        End Using
        IO.File.Delete(rtf)
        For Each comando In {f.SalvaConNome, f.SalvaExpr}
            ' Cancel is pressed in each save dialog, and the gif path deleted above must not
            ' reappear.
            QuandoAperto(f.SalvaGrafico, Sub(d) Interno(Of Button)(d, "cancelButton").PerformClick())
            Assert.Empty(Messaggi(Sub() comando.PerformClick()))
            Assert.False(IO.File.Exists(file), comando.Text)
        Next
    End Sub

    <Fact>
    Sub AnteprimaDiStampaConTitoloEGrafico()
        Dim f = Pulita()
        Aggiungi("x^2-1")
        Dim pagina = Anteprima(f)
        ' Counts dark pixels (brightness below 0.5) in a 300×20 band starting at (150; 30), where
        ' the title line is printed.
        Dim titolo = Enumerable.Range(150, 300).Sum(Function(x) Enumerable.Range(30, 20).Count(Function(y) pagina.GetPixel(x, y).GetBrightness() < 0.5))
        Assert.True(titolo > 100)
        Assert.True(Rossi(pagina) > 500)
    End Sub

    <Fact>
    Sub StampaSullaStampantePdfPoiAnteprimaSenzaStampare()
        Dim f = Pulita()
        Aggiungi("x^2-1")
        ' Lists the PDFs already present, so only the new one is checked.
        Dim prima = Stampati()
        QuandoAperto(f.DialogoStampaGrafici, Sub(d) Interno(Of Button)(d, "accept_button").PerformClick())
        Assert.Empty(Messaggi(Sub() f.StampaGrafico.PerformClick()))
        ' Waits up to 600 tenths of a second, that is 60 seconds, for the PDF to appear.
        Dim nuovi = PdfNuovi(prima, 600)
        Threading.Thread.Sleep(500)
        Dim pdf = Assert.Single(nuovi)
        ' pdftotext with - writes the text to standard output; the printed header lists the
        ' functions and the x interval.
        Dim testo = Esegui("pdftotext", """" & pdf & """ -")
        Assert.Contains("delle funzioni: x^2-1 , nell'intervallo (-2 , 2)", testo)
        ' pdfimages -list shows each embedded image's width and height; the graph keeps Form1's
        ' pixel size.
        Assert.Contains(" " & Form1.larghezza & " " & Form1.altezza & " ", Esegui("pdfimages", "-list """ & pdf & """"))
        Assert.True(Rossi(Anteprima(f)) > 500)
        ' The preview must not print: no new PDF may appear within five seconds.
        Assert.Empty(PdfNuovi(Stampati(), 50))
    End Sub

    ''' <summary>
    ''' File > Anteprima di stampa: la prima pagina che mostra; poi la chiude.
    ''' </summary>
    Private Shared Function Anteprima(ByVal f As Form1) As Bitmap
        Dim pagina As Bitmap = Nothing
        ' The preview dialog is modal, so its first page is read from inside the queued answer.
        QuandoAperta(Of PrintPreviewDialog)(Sub(p)
                                                ' Makes up to 200 tries 20 ms apart, pumping
                                                ' messages so the preview can render its pages;
                                                ' pagina stays Nothing if no page appears.
                                                For i = 1 To 200
                                                    Application.DoEvents()
                                                    Dim pagine = Interno(Of Printing.PreviewPageInfo())(p.PrintPreviewControl, "page_infos")
                                                    ' The page image is copied into a new Bitmap before
                                                    ' the dialog is closed.
                                                    If pagine IsNot Nothing AndAlso pagine.Length > 0 Then pagina = New Bitmap(pagine(0).Image) : Exit For
                                                    Threading.Thread.Sleep(20)
                                                Next
                                                p.Close()
                                            End Sub)
        Assert.Empty(Messaggi(Sub() f.AnteprimaStampa.PerformClick()))
        Return pagina
    End Function

    ''' <summary>
    ''' I pixel rossi del grafico, che la pagina porta da y=190.
    ''' </summary>
    Private Shared Function Rossi(ByVal pagina As Bitmap) As Integer
        ' Scans larghezza columns and altezza rows starting at y = 190, counting only pixels
        ' exactly equal to Color.Red.
        Return Enumerable.Range(0, Form1.larghezza).Sum(Function(x) Enumerable.Range(190, Form1.altezza).Count(Function(y) pagina.GetPixel(x, y).ToArgb() = Color.Red.ToArgb()))
    End Function

    Private Shared Function Stampati() As String()
        ' PDFs are looked for in the PDF folder under HOME; if there is no folder, none has been
        ' printed.
        Dim cartella = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Return If(IO.Directory.Exists(cartella), IO.Directory.GetFiles(cartella, "*.pdf"), {})
    End Function

    ''' <summary>
    ''' I PDF stampati oltre a quelli di prima, attesi al più decimi di secondo.
    ''' </summary>
    Private Shared Function PdfNuovi(ByVal prima As String(), ByVal decimi As Integer) As String()
        Dim trovati As String() = {}
        ' Polls every 100 ms and stops at the first new file.
        For i = 1 To decimi
            trovati = Stampati().Except(prima).ToArray()
            If trovati.Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return trovati
    End Function

    Private Shared Function Esegui(ByVal comando As String, ByVal argomenti As String) As String
        Dim p = Process.Start(New ProcessStartInfo(comando, argomenti) With {.RedirectStandardOutput = True, .UseShellExecute = False})
        ' The output is read to the end before WaitForExit, so a full pipe cannot stall the child.
        ' Runs of spaces are collapsed so the column checks match.
        Dim uscita = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return Text.RegularExpressions.Regex.Replace(uscita, " +", " ")
    End Function
End Class
