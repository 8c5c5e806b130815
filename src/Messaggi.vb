''' <summary>
''' Form whose constructor builds its controls through InitializeComponent before any caller uses
''' them.
''' </summary>
Public Class Messaggi

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
