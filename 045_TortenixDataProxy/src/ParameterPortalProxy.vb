Imports Tortenix.Models
Imports Tortenix.Core

Public Class ParameterPortalProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Get default Parameter Portal
    ''' </summary>
    ''' <returns>ServerReply with ParameterPortalModel as appropriate.</returns>
    Public Async Function GetParameterPortalAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ParameterPortalModel))
        Return Await GetAsync(Of ParameterPortalModel)(NameOf(ParameterPortalModel.ParameterPortal), "", UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Updates the existing parameter portal.
    ''' </summary>
    ''' <param name="ParameterPortalModel">ParameterPortal to be updated</param>
    ''' <returns>ServerReplyContext providing basic pass/fail capability as appropriate.</returns>
    ''' <remarks>update process is performed on the model provided to the method by the caller. 
    ''' this model is accepted only upon success condition.</remarks>
    Public Async Function UpdateParameterPortalAsync(ParameterPortalModel As ParameterPortalModel,
                                                     Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' ConfigureAwait(False) lets the rest of this method resume off the caller's context,
        ' so accepting changes may run on another thread.
        Dim cmd = Await UpdateAsync(NameOf(ParameterPortalModel.ParameterPortal), ParameterPortalModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only when the server reports success; on failure they stay
        ' unaccepted, so the caller can retry or discard them.
        If cmd.Success Then ParameterPortalModel.AcceptAllChanges()
        Return cmd
    End Function

End Class
