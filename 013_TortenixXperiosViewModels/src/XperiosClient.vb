Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Namespace Global.Tortenix.Xperios.Client

    ''' <summary>
    ''' The client's requests about an object it holds, answered through the program's proxies.
    ''' </summary>
    Public Class XperiosClient

        ''' <summary>
        ''' GetActivityItem: the applicant's lookup row read again from the data proxy into the lookup
        ''' view model. A row the server does not hold (yet) leaves the lookup as it is.
        ''' </summary>
        Public Async Function GetServerObjectAsync(Item As Global.Tortenix.Xperios.ViewModels.LKAuditionApplicantViewModel, Command As ServerObjectCommandEnum) As Task(Of ServerReplyContext)
            Dim Reply = Await New AuditionApplicantProxy().AuditionApplicantLookupItemAsync(Item.ID)
            If Reply.Success AndAlso Reply.Model IsNot Nothing Then Item.LKAuditionApplicantModel = Reply.Model
            Return Reply.ToServerReplyContext()
        End Function

    End Class

    ''' <summary>
    ''' The client's debug log: messages go to the debug listeners.
    ''' </summary>
    Public Class Logger

        Public Sub Debug(Message As String)
            System.Diagnostics.Debug.WriteLine(Message)
        End Sub

    End Class

End Namespace
