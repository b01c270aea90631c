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
            AuditionEvidenceViewModelCollection = New AuditionEvidenceViewModelCollection(ParentUpdateableViewModel, ParentContainerViewModel, Me, False)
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


    ''' <summary>
    ''' Bit 1 of dependantsMask loads the items and bit 2 the time slots. For example, 3 loads both
    ''' and 0 loads only the applicant.
    ''' </summary>
    Public Async Function GetItemAsync(auditionApplicantId As Integer, dependantsMask As Integer) As Task(Of ServerReplyContext)
        ' Stored before anything else because the linked-table steps read IncludeDependantsMask,
        ' not the argument.
        Me.IncludeDependantsMask = dependantsMask
        ' When no update is required, an empty reply is returned without fetching.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        ' Lookups are loaded here only when this view model has no parent collection.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim applicantReply As ServerModelReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(UseMaster, False).GetAuditionApplicantAsync(auditionApplicantId, IncludeDependantsMask)
        If applicantReply.Success Then
            ' A successful reply with no model is turned into a failure, so callers see a missing
            ' applicant as a not-found error.
            If applicantReply.Model Is Nothing Then
                applicantReply.ResultInformation = ""
                applicantReply.Success = False
                applicantReply.ErrorContext = New Tortenix.Core.ErrorContext(String.Format("AuditionApplicant with ID {0} not found", auditionApplicantId), "", "")
                Return applicantReply.ToServerReplyContext()
            End If
            ' Must be set before LoadLinkedTablesAsync, which attaches the child lists to
            ' ItemModel.
            ItemModel = applicantReply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared only after the children are attached, so the loaded item starts unmodified.
            Modified = False
        End If
        Return applicantReply.ToServerReplyContext()
    End Function


    Public Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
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
