Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region "Methods"
    Public Async Function LoadAuditionEvidenceAsync() As Task(Of ServerReplyContext)
        ' The collection is created only on the first call. Any later call returns a new empty
        ' reply without fetching again, whatever the first fetch returned.
        If AuditionEvidenceViewModelCollection Is Nothing Then
            AuditionEvidenceViewModelCollection = New AuditionEvidenceViewModelCollection(ParentUpdateableViewModel, Me, False)
            Dim evidenceReply As ServerModelListReplyContext(Of AuditionEvidenceModel) = Await AuditionEvidenceViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant)
            If evidenceReply.Success Then
                RaisePropertyChanged("AuditionEvidenceViewModelCollection")
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadAuditionEvidence", "LoadAsync Audition Evidence"), evidenceReply.ErrorContext, Nothing)
            End If
            Return evidenceReply
        End If
        Return New ServerReplyContext()
    End Function

    Public Async Function LoadItemIfRequiredAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function




    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        ' Relies on LoadLinkedTablesAsync having filled these lists first.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await AuditionApplicantItemViewModelCollection.LoadDependantListAsync(ItemModel.AuditionApplicantItemModels)
        End If
        If (IncludeDependantsMask And 2) <> 0 Then
            Await AuditionApplicantTimeSlotViewModelCollection.LoadDependantListAsync(ItemModel.AuditionApplicantTimeSlotModels)
        End If
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
#End Region

End Class
