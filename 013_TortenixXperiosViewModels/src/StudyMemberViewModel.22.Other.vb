Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberViewModel
    Public Overrides Async Function GetItemAsync() As Task(Of ServerReplyContext)
        Dim retVal As ServerReplyContext

        ' Loads only when nothing is held yet, using dependants mask 0; an existing ItemModel
        ' is kept and an empty reply is returned.
        If Me.ItemModel Is Nothing Then
            retVal = Await Me.GetItemAsync(0)
        Else
            retVal = New ServerReplyContext()
        End If

        Return retVal

    End Function


End Class
