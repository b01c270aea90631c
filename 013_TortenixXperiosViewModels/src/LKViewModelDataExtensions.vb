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

End Module
