' Loads lookups and related lists for the pupil record card. A service type is found by filtering
' the lookup proxy on its ID and taking the first match. Consent lookups load only when the
' consent collection does not yet exist, while the school collection is rebuilt on every call.
' Both loaders raise a property change after loading.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Core.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.Utilities

Partial Public Class PupilViewModel
    Inherits Tortenix.Core.ViewModels.RecordCardBaseViewModel(Of Tortenix.Models.PupilModel)
    Implements IContactTypeViewModel

    Private Enum TabIndexEnum As Integer
        tabDetail
        tabActivity
    End Enum
    Public Enum vmPupilListLookupEnum
        ExamBoard
        LeaveReason
        DiscountCode
        LearningDuration
        Genre
        Subject
        VATCode
        LedgerCode
    End Enum

#Region "Lookup SubModels"
#Region "ServiceType SubModels"

    Private Async Function GetServiceTypeLK(ServiceType As Guid) As Task(Of Tortenix.Models.LKServiceTypeModel)
        Dim sTypeProxy As Tortenix.DataProxy.ServiceTypeProxy = New Tortenix.DataProxy.ServiceTypeProxy
        ' The GUID text is placed inside quotes in the filter string, and the second argument is
        ' passed as False.
        Dim sTypeContext As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await sTypeProxy.ServiceTypeLookupAsync("ServiceType='" & ServiceType.ToString & "'", False)
        ' On failure the error is shown and Nothing is returned, so callers get Nothing both here
        ' and when no row matches.
        If Not sTypeContext.Success Then
            DisplayErrorMessage("Get Service Type", sTypeContext.ErrorContext, Nothing)
            Return Nothing
        End If
        ' When several rows match, only the first is used.
        If sTypeContext.ModelList.Count = 0 Then Return Nothing
        Return sTypeContext.ModelList(0)
    End Function
#End Region
#End Region

#Region "Pupil Consents"
    Private Async Function LoadContactConsents() As Task(Of ServerReplyContext)
        ' Once the collection exists it is kept, so later calls return a new ServerReplyContext
        ' without reloading.
        If Me.ContactConsentViewModelCollection Is Nothing Then
            Me.ContactConsentViewModelCollection = New ContactConsentViewModelCollection
            Dim rc As ServerReplyContext = Await Me.ContactConsentViewModelCollection.LoadContactConsentLookupsForContactAsync(Me.ID, TortenixEnums.ContactCategoryEnum.Pupil)
            RaisePropertyChanged("PupilConsentDetails_Visible")
            Return rc
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

    Private Async Function LoadPupilSchools() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Any existing collection is replaced on each call before the schools for this pupil's ID
        ' are loaded.
        Me.PupilSchoolViewModelCollection = New PupilSchoolViewModelCollection
        Dim rc As ServerReplyContext = Await Me.PupilSchoolViewModelCollection.LoadLookupPupilSchools(Me.ID)
        RaisePropertyChanged("PupilSchoolViewModelCollection")
        Return rc
    End Function

End Class
