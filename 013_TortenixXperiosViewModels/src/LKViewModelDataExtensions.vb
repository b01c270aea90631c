Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' A lookup view model brought up to date after its record was saved, as a view model's
''' UpdateLKDataAsync calls it (AuditionApplicantViewModel.4).
''' </summary>
Public Module LKViewModelDataExtensions

    ''' <summary>
    ''' Through the proxy that saved it: the applicant's record read back from the server, its copy
    ''' in the local lookup store written, and the lookup's row read again from that copy. It
    ''' returns once this is done.
    ''' </summary>
    <Extension>
    Public Sub UpdateViewModelData(LKViewModel As ILKBaseViewModel, AuditionApplicantProxy As AuditionApplicantProxy)
        Dim Applicant = TryCast(LKViewModel, LKAuditionApplicantViewModel)
        If Applicant Is Nothing Then Return
        Task.Run(Async Function()
                     Dim ModelReply = Await AuditionApplicantProxy.GetAuditionApplicantModelAsync(Applicant.ID, 0)
                     If Not ModelReply.Success OrElse ModelReply.Model Is Nothing Then Return
                     Await AuditionApplicantProxy.UpdateAuditionApplicantToSyncAsync(True, ModelReply.Model)
                     Dim LKReply = Await AuditionApplicantProxy.AuditionApplicantLookupItemAsync(Applicant.ID)
                     If LKReply.Success AndAlso LKReply.Model IsNot Nothing Then Applicant.LKAuditionApplicantModel = LKReply.Model
                 End Function).GetAwaiter().GetResult()
    End Sub

    ''' <summary>
    ''' After a save through GroupMemberProxy: the membership read back through it, and its
    ''' pupil-activity values (those the lookup row shares with the record) set on the lookup row.
    ''' Nothing is set when the read fails.
    ''' </summary>
    <Extension>
    Public Async Function SetPupilActivityProxyPropertiesAsync(LK As LKGroupMemberModel, GroupMemberProxy As GroupMemberProxy) As Task
        Dim Reply = Await GroupMemberProxy.GetGroupMemberModelAsync(LK.GroupMemberID)
        If Not Reply.Success OrElse Reply.Model Is Nothing Then Return
        Dim Sources = GetType(GroupMemberModel).GetProperties()
        For Each Target In GetType(LKPupilActivityModel).GetProperties()
            If Not Target.CanWrite OrElse Target.GetIndexParameters().Length > 0 Then Continue For
            Dim Source = Sources.FirstOrDefault(Function(P) P.Name = Target.Name AndAlso P.CanRead AndAlso P.GetIndexParameters().Length = 0)
            If Source IsNot Nothing AndAlso Target.PropertyType.IsAssignableFrom(Source.PropertyType) Then Target.SetValue(LK, Source.GetValue(Reply.Model))
        Next
    End Function

End Module
