Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' A model saved on its own, as a view model's save of its modified child records calls it.
''' </summary>
Public Module ModelSaveExtensions

    ''' <summary>
    ''' Writes the record through its proxy, then its copy in the local lookup store (kept or
    ''' removed). An audition applicant is written with its items and time slots; a model of
    ''' another kind has no such save.
    ''' </summary>
    <Extension>
    Public Async Function SaveDataAsync(Model As IBaseModel) As Task(Of ServerReplyContext)
        Dim Applicant = TryCast(Model, AuditionApplicantModel)
        If Applicant Is Nothing Then
            Dim Reply As New ServerReplyContext
            Reply.SetError("Save", String.Format("No save for {0}", Model?.GetType().Name))
            Return Reply
        End If
        Dim Proxy As New AuditionApplicantProxy(False, False)
        Dim SaveReply = Await Proxy.UpdateAuditionApplicantModelAsync(Applicant)
        If SaveReply.Success Then
            If Applicant.WasAddedOrModified() Then
                Await Proxy.UpdateAuditionApplicantToSyncAsync(True, Applicant)
            ElseIf Applicant.WasDeleted() Then
                Await Proxy.DeleteAuditionApplicantToSyncAsync(True, Applicant.AuditionApplicant)
            End If
        End If
        Return SaveReply
    End Function

End Module
