''' <summary>
''' Fills the About form's caption and labels from the assembly information in My.Application.Info
''' when the form loads. Caption and version get Italian prefixes, and OK closes the form.
''' </summary>
Public Class AboutBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Informazioni su " & My.Application.Info.Title
        Titolo.Text = My.Application.Info.Title
        Versione.Text = "Versione " & My.Application.Info.Version.ToString
        Copyright.Text = My.Application.Info.Copyright
        Descrizione.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
