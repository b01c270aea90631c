''' <summary>
''' Same layout as ucQnADocumentAnswer, except the list's text is forced black.
''' </summary>
Public Class ucQnADocumentTest
    Inherits Tortenix.Core.WPF.UserControlBaseView
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
