Imports Microsoft.Xaml.Behaviors.Media
Imports Tortenix.Xperios.ViewModels
Partial Public Class ucOpenAI
    Inherits UserControlBaseView

    Sub New()
        InitializeComponent()
    End Sub

    Public Sub Expand_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim ucPopUp As New ucOpenAIExpand
        ' Shows the latest reply; needs an OpenAIViewModel DataContext. The text stays empty when
        ' there is no chat item.
        ucPopUp.txtChat.Text = CType(DataContext, OpenAIViewModel).ChatSessionItems.LastOrDefault?.Text
        ucPopUp.ShowDialog()
    End Sub

End Class
