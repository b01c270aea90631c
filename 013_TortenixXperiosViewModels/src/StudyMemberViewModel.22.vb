Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


    Public Overrides Async Function GetItemAsync(Optional DependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.StudyMember, DependantsMask)
    End Function


    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function




End Class
