Partial Class Form1
    Inherits System.Windows.Forms.Form

    'L'override Dispose del form consente di pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HelpGrafici As System.Windows.Forms.HelpProvider
    Friend WithEvents Guida As System.Windows.Forms.MenuItem
    Friend WithEvents XtBox As System.Windows.Forms.TextBox
    Friend WithEvents YtBox As System.Windows.Forms.TextBox
    Friend WithEvents YtLabel As System.Windows.Forms.Label
    Friend WithEvents XtLabel As System.Windows.Forms.Label
    Friend WithEvents TminBox As System.Windows.Forms.TextBox
    Friend WithEvents TmaxBox As System.Windows.Forms.TextBox
    Friend WithEvents TLabel As System.Windows.Forms.Label
    Friend WithEvents VaiAParam As System.Windows.Forms.MenuItem
    Friend WithEvents VaiAFunzioni As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents SalvaConNome As System.Windows.Forms.MenuItem
    Friend WithEvents SalvaExpr As System.Windows.Forms.MenuItem
    Friend WithEvents ApriExpr As System.Windows.Forms.MenuItem
    Friend WithEvents File As System.Windows.Forms.MenuItem
    Friend WithEvents Nuovo As System.Windows.Forms.MenuItem
    Friend WithEvents Apri As System.Windows.Forms.MenuItem
    Friend WithEvents Analisi As System.Windows.Forms.MenuItem
    Friend WithEvents Massimi As System.Windows.Forms.MenuItem
    Friend WithEvents Intersezioni As System.Windows.Forms.MenuItem
    Friend WithEvents DisegnaDerivata As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Ingrandisci As System.Windows.Forms.ToolBarButton
    Friend WithEvents Allarga As System.Windows.Forms.ToolBarButton
    Friend WithEvents IconePulsanti As System.Windows.Forms.ImageList
    Friend WithEvents ZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents DescrizioneFunzioni As System.Windows.Forms.ToolTip
    Friend WithEvents DisegnaGrafico As System.Windows.Forms.ToolBarButton
    Friend WithEvents IngrandisciX As System.Windows.Forms.ToolBarButton
    Friend WithEvents AllargaX As System.Windows.Forms.ToolBarButton
    Friend WithEvents IngrandisciY As System.Windows.Forms.ToolBarButton
    Friend WithEvents AllargaY As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuFinestra As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents About As System.Windows.Forms.MenuItem
    Friend WithEvents FinestraStudio As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Elimina As System.Windows.Forms.Button
    Friend WithEvents Aggiungi As System.Windows.Forms.Button
    Friend WithEvents ZoomFinestra As System.Windows.Forms.ToolBarButton
    Friend WithEvents SalvaGrafico As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Esci As System.Windows.Forms.MenuItem
    Friend WithEvents CalcVal As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPrincipale As System.Windows.Forms.MainMenu
    Friend WithEvents ApriGrafico As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FunzioniInserite As System.Windows.Forms.CheckedListBox
    Friend WithEvents StampaGrafico As System.Windows.Forms.MenuItem
    Friend WithEvents DialogoStampaGrafici As System.Windows.Forms.PrintDialog
    Friend WithEvents GraficoDaStampare As System.Drawing.Printing.PrintDocument
    Friend WithEvents DialogoAnteprimaStampa As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents AnteprimaStampa As System.Windows.Forms.MenuItem
    Friend WithEvents ImpostaGrafico As System.Windows.Forms.MenuItem
    Friend WithEvents CentraAssi As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuFunzioni As System.Windows.Forms.ContextMenu
    Friend WithEvents ModificaFunzione As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuPrincipale = New System.Windows.Forms.MainMenu(Me.components)
        Me.File = New System.Windows.Forms.MenuItem
        Me.Nuovo = New System.Windows.Forms.MenuItem
        Me.Apri = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.SalvaConNome = New System.Windows.Forms.MenuItem
        Me.SalvaExpr = New System.Windows.Forms.MenuItem
        Me.AnteprimaStampa = New System.Windows.Forms.MenuItem
        Me.StampaGrafico = New System.Windows.Forms.MenuItem
        Me.ImpostaGrafico = New System.Windows.Forms.MenuItem
        Me.Esci = New System.Windows.Forms.MenuItem
        Me.Analisi = New System.Windows.Forms.MenuItem
        Me.DisegnaDerivata = New System.Windows.Forms.MenuItem
        Me.Massimi = New System.Windows.Forms.MenuItem
        Me.Intersezioni = New System.Windows.Forms.MenuItem
        Me.ZoomIn = New System.Windows.Forms.MenuItem
        Me.ZoomOut = New System.Windows.Forms.MenuItem
        Me.CalcVal = New System.Windows.Forms.MenuItem
        Me.VaiAParam = New System.Windows.Forms.MenuItem
        Me.VaiAFunzioni = New System.Windows.Forms.MenuItem
        Me.MenuFinestra = New System.Windows.Forms.MenuItem
        Me.FinestraStudio = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.About = New System.Windows.Forms.MenuItem
        Me.Guida = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.Ingrandisci = New System.Windows.Forms.ToolBarButton
        Me.Allarga = New System.Windows.Forms.ToolBarButton
        Me.IngrandisciX = New System.Windows.Forms.ToolBarButton
        Me.AllargaX = New System.Windows.Forms.ToolBarButton
        Me.IngrandisciY = New System.Windows.Forms.ToolBarButton
        Me.AllargaY = New System.Windows.Forms.ToolBarButton
        Me.ZoomFinestra = New System.Windows.Forms.ToolBarButton
        Me.CentraAssi = New System.Windows.Forms.ToolBarButton
        Me.DisegnaGrafico = New System.Windows.Forms.ToolBarButton
        Me.IconePulsanti = New System.Windows.Forms.ImageList(Me.components)
        Me.DescrizioneFunzioni = New System.Windows.Forms.ToolTip(Me.components)
        Me.Aggiungi = New System.Windows.Forms.Button
        Me.FunzioniInserite = New System.Windows.Forms.CheckedListBox
        Me.MenuFunzioni = New System.Windows.Forms.ContextMenu
        Me.ModificaFunzione = New System.Windows.Forms.MenuItem
        Me.Elimina = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TLabel = New System.Windows.Forms.Label
        Me.TmaxBox = New System.Windows.Forms.TextBox
        Me.TminBox = New System.Windows.Forms.TextBox
        Me.YtLabel = New System.Windows.Forms.Label
        Me.XtLabel = New System.Windows.Forms.Label
        Me.YtBox = New System.Windows.Forms.TextBox
        Me.XtBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DialogoAnteprimaStampa = New System.Windows.Forms.PrintPreviewDialog
        Me.SalvaGrafico = New System.Windows.Forms.SaveFileDialog
        Me.ApriGrafico = New System.Windows.Forms.OpenFileDialog
        Me.DialogoStampaGrafici = New System.Windows.Forms.PrintDialog
        Me.GraficoDaStampare = New System.Drawing.Printing.PrintDocument
        Me.HelpGrafici = New System.Windows.Forms.HelpProvider
        Me.ApriExpr = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuPrincipale
        '
        Me.MenuPrincipale.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.File, Me.Analisi, Me.MenuFinestra, Me.MenuItem1})
        '
        'File
        '
        Me.File.Index = 0
        Me.File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Nuovo, Me.Apri, Me.ApriExpr, Me.MenuItem2, Me.AnteprimaStampa, Me.StampaGrafico, Me.ImpostaGrafico, Me.Esci})
        resources.ApplyResources(Me.File, "File")
        '
        'Nuovo
        '
        Me.Nuovo.Index = 0
        resources.ApplyResources(Me.Nuovo, "Nuovo")
        '
        'Apri
        '
        Me.Apri.Index = 1
        resources.ApplyResources(Me.Apri, "Apri")
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SalvaConNome, Me.SalvaExpr})
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'SalvaConNome
        '
        Me.SalvaConNome.Index = 0
        resources.ApplyResources(Me.SalvaConNome, "SalvaConNome")
        '
        'SalvaExpr
        '
        Me.SalvaExpr.Index = 1
        resources.ApplyResources(Me.SalvaExpr, "SalvaExpr")
        '
        'AnteprimaStampa
        '
        Me.AnteprimaStampa.Index = 4
        resources.ApplyResources(Me.AnteprimaStampa, "AnteprimaStampa")
        '
        'StampaGrafico
        '
        Me.StampaGrafico.Index = 5
        resources.ApplyResources(Me.StampaGrafico, "StampaGrafico")
        '
        'ImpostaGrafico
        '
        Me.ImpostaGrafico.Index = 6
        resources.ApplyResources(Me.ImpostaGrafico, "ImpostaGrafico")
        '
        'Esci
        '
        Me.Esci.Index = 7
        resources.ApplyResources(Me.Esci, "Esci")
        '
        'Analisi
        '
        Me.Analisi.Index = 1
        Me.Analisi.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.DisegnaDerivata, Me.Massimi, Me.Intersezioni, Me.ZoomIn, Me.ZoomOut, Me.CalcVal, Me.VaiAParam, Me.VaiAFunzioni})
        resources.ApplyResources(Me.Analisi, "Analisi")
        '
        'DisegnaDerivata
        '
        Me.DisegnaDerivata.Index = 0
        resources.ApplyResources(Me.DisegnaDerivata, "DisegnaDerivata")
        '
        'Massimi
        '
        Me.Massimi.Index = 1
        resources.ApplyResources(Me.Massimi, "Massimi")
        '
        'Intersezioni
        '
        Me.Intersezioni.Index = 2
        resources.ApplyResources(Me.Intersezioni, "Intersezioni")
        '
        'ZoomIn
        '
        Me.ZoomIn.Index = 3
        resources.ApplyResources(Me.ZoomIn, "ZoomIn")
        '
        'ZoomOut
        '
        Me.ZoomOut.Index = 4
        resources.ApplyResources(Me.ZoomOut, "ZoomOut")
        '
        'CalcVal
        '
        Me.CalcVal.Index = 5
        resources.ApplyResources(Me.CalcVal, "CalcVal")
        '
        'VaiAParam
        '
        Me.VaiAParam.Index = 6
        resources.ApplyResources(Me.VaiAParam, "VaiAParam")
        '
        'VaiAFunzioni
        '
        Me.VaiAFunzioni.Index = 7
        resources.ApplyResources(Me.VaiAFunzioni, "VaiAFunzioni")
        '
        'MenuFinestra
        '
        Me.MenuFinestra.Index = 2
        Me.MenuFinestra.MdiList = True
        Me.MenuFinestra.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FinestraStudio})
        resources.ApplyResources(Me.MenuFinestra, "MenuFinestra")
        '
        'FinestraStudio
        '
        Me.FinestraStudio.Index = 0
        resources.ApplyResources(Me.FinestraStudio, "FinestraStudio")
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.About, Me.Guida})
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'About
        '
        Me.About.Index = 0
        resources.ApplyResources(Me.About, "About")
        '
        'Guida
        '
        Me.Guida.Index = 1
        resources.ApplyResources(Me.Guida, "Guida")
        '
        'ToolBar1
        '
        Me.ToolBar1.AllowDrop = True
        resources.ApplyResources(Me.ToolBar1, "ToolBar1")
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.Ingrandisci, Me.Allarga, Me.IngrandisciX, Me.AllargaX, Me.IngrandisciY, Me.AllargaY, Me.ZoomFinestra, Me.CentraAssi, Me.DisegnaGrafico})
        Me.ToolBar1.Divider = False
        Me.ToolBar1.ImageList = Me.IconePulsanti
        Me.ToolBar1.Name = "ToolBar1"
        Me.HelpGrafici.SetShowHelp(Me.ToolBar1, CType(resources.GetObject("ToolBar1.ShowHelp"), Boolean))
        '
        'Ingrandisci
        '
        resources.ApplyResources(Me.Ingrandisci, "Ingrandisci")
        Me.Ingrandisci.Name = "Ingrandisci"
        '
        'Allarga
        '
        resources.ApplyResources(Me.Allarga, "Allarga")
        Me.Allarga.Name = "Allarga"
        '
        'IngrandisciX
        '
        resources.ApplyResources(Me.IngrandisciX, "IngrandisciX")
        Me.IngrandisciX.Name = "IngrandisciX"
        '
        'AllargaX
        '
        resources.ApplyResources(Me.AllargaX, "AllargaX")
        Me.AllargaX.Name = "AllargaX"
        '
        'IngrandisciY
        '
        resources.ApplyResources(Me.IngrandisciY, "IngrandisciY")
        Me.IngrandisciY.Name = "IngrandisciY"
        '
        'AllargaY
        '
        resources.ApplyResources(Me.AllargaY, "AllargaY")
        Me.AllargaY.Name = "AllargaY"
        '
        'ZoomFinestra
        '
        resources.ApplyResources(Me.ZoomFinestra, "ZoomFinestra")
        Me.ZoomFinestra.Name = "ZoomFinestra"
        '
        'CentraAssi
        '
        resources.ApplyResources(Me.CentraAssi, "CentraAssi")
        Me.CentraAssi.Name = "CentraAssi"
        '
        'DisegnaGrafico
        '
        resources.ApplyResources(Me.DisegnaGrafico, "DisegnaGrafico")
        Me.DisegnaGrafico.Name = "DisegnaGrafico"
        '
        'IconePulsanti
        '
        Me.IconePulsanti.ImageStream = CType(resources.GetObject("IconePulsanti.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconePulsanti.TransparentColor = System.Drawing.Color.Transparent
        Me.IconePulsanti.Images.SetKeyName(0, "")
        Me.IconePulsanti.Images.SetKeyName(1, "")
        Me.IconePulsanti.Images.SetKeyName(2, "")
        Me.IconePulsanti.Images.SetKeyName(3, "")
        Me.IconePulsanti.Images.SetKeyName(4, "")
        Me.IconePulsanti.Images.SetKeyName(5, "")
        Me.IconePulsanti.Images.SetKeyName(6, "")
        Me.IconePulsanti.Images.SetKeyName(7, "")
        Me.IconePulsanti.Images.SetKeyName(8, "")
        Me.IconePulsanti.Images.SetKeyName(9, "Help.bmp")
        '
        'Aggiungi
        '
        resources.ApplyResources(Me.Aggiungi, "Aggiungi")
        Me.Aggiungi.Name = "Aggiungi"
        Me.HelpGrafici.SetShowHelp(Me.Aggiungi, CType(resources.GetObject("Aggiungi.ShowHelp"), Boolean))
        '
        'FunzioniInserite
        '
        Me.FunzioniInserite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.FunzioniInserite, "FunzioniInserite")
        Me.FunzioniInserite.ContextMenu = Me.MenuFunzioni
        Me.FunzioniInserite.Cursor = System.Windows.Forms.Cursors.Default
        Me.FunzioniInserite.Name = "FunzioniInserite"
        Me.HelpGrafici.SetShowHelp(Me.FunzioniInserite, CType(resources.GetObject("FunzioniInserite.ShowHelp"), Boolean))
        '
        'MenuFunzioni
        '
        Me.MenuFunzioni.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ModificaFunzione})
        '
        'ModificaFunzione
        '
        Me.ModificaFunzione.Index = 0
        resources.ApplyResources(Me.ModificaFunzione, "ModificaFunzione")
        '
        'Elimina
        '
        Me.Elimina.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Elimina, "Elimina")
        Me.Elimina.Name = "Elimina"
        Me.HelpGrafici.SetShowHelp(Me.Elimina, CType(resources.GetObject("Elimina.ShowHelp"), Boolean))
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TLabel)
        Me.Panel1.Controls.Add(Me.TmaxBox)
        Me.Panel1.Controls.Add(Me.TminBox)
        Me.Panel1.Controls.Add(Me.YtLabel)
        Me.Panel1.Controls.Add(Me.XtLabel)
        Me.Panel1.Controls.Add(Me.YtBox)
        Me.Panel1.Controls.Add(Me.XtBox)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.FunzioniInserite)
        Me.Panel1.Controls.Add(Me.Aggiungi)
        Me.Panel1.Controls.Add(Me.Elimina)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        Me.HelpGrafici.SetShowHelp(Me.Panel1, CType(resources.GetObject("Panel1.ShowHelp"), Boolean))
        '
        'TLabel
        '
        resources.ApplyResources(Me.TLabel, "TLabel")
        Me.TLabel.Name = "TLabel"
        Me.HelpGrafici.SetShowHelp(Me.TLabel, CType(resources.GetObject("TLabel.ShowHelp"), Boolean))
        '
        'TmaxBox
        '
        resources.ApplyResources(Me.TmaxBox, "TmaxBox")
        Me.TmaxBox.Name = "TmaxBox"
        Me.HelpGrafici.SetShowHelp(Me.TmaxBox, CType(resources.GetObject("TmaxBox.ShowHelp"), Boolean))
        '
        'TminBox
        '
        resources.ApplyResources(Me.TminBox, "TminBox")
        Me.TminBox.Name = "TminBox"
        Me.HelpGrafici.SetShowHelp(Me.TminBox, CType(resources.GetObject("TminBox.ShowHelp"), Boolean))
        '
        'YtLabel
        '
        resources.ApplyResources(Me.YtLabel, "YtLabel")
        Me.YtLabel.Name = "YtLabel"
        Me.HelpGrafici.SetShowHelp(Me.YtLabel, CType(resources.GetObject("YtLabel.ShowHelp"), Boolean))
        '
        'XtLabel
        '
        resources.ApplyResources(Me.XtLabel, "XtLabel")
        Me.XtLabel.Name = "XtLabel"
        Me.HelpGrafici.SetShowHelp(Me.XtLabel, CType(resources.GetObject("XtLabel.ShowHelp"), Boolean))
        '
        'YtBox
        '
        resources.ApplyResources(Me.YtBox, "YtBox")
        Me.YtBox.Name = "YtBox"
        Me.HelpGrafici.SetShowHelp(Me.YtBox, CType(resources.GetObject("YtBox.ShowHelp"), Boolean))
        '
        'XtBox
        '
        resources.ApplyResources(Me.XtBox, "XtBox")
        Me.XtBox.Name = "XtBox"
        Me.HelpGrafici.SetShowHelp(Me.XtBox, CType(resources.GetObject("XtBox.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpGrafici.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'DialogoAnteprimaStampa
        '
        resources.ApplyResources(Me.DialogoAnteprimaStampa, "DialogoAnteprimaStampa")
        Me.DialogoAnteprimaStampa.Name = "DialogoAnteprimaStampa"
        Me.HelpGrafici.SetShowHelp(Me.DialogoAnteprimaStampa, CType(resources.GetObject("DialogoAnteprimaStampa.ShowHelp"), Boolean))
        '
        'SalvaGrafico
        '
        resources.ApplyResources(Me.SalvaGrafico, "SalvaGrafico")
        '
        'ApriGrafico
        '
        resources.ApplyResources(Me.ApriGrafico, "ApriGrafico")
        '
        'HelpGrafici
        '
        resources.ApplyResources(Me.HelpGrafici, "HelpGrafici")
        '
        'ApriExpr
        '
        Me.ApriExpr.Index = 2
        resources.ApplyResources(Me.ApriExpr, "ApriExpr")
        '
        'Form1
        '
        Me.AcceptButton = Me.Aggiungi
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.Elimina
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.HelpGrafici.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.IsMdiContainer = True
        Me.Menu = Me.MenuPrincipale
        Me.Name = "Form1"
        Me.HelpGrafici.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
