' Holds the list of manifest row view models and fills it from the server through ContactProxy.
' GetItemsAsync fetches models for a venue, academic year and date range. LoadListAsync then
' replaces the list with one attached row per model, initialising each row's data in turn before
' moving the current record to the first row. Rows register themselves in VmList from their
' constructor, so neither Add nor the loader adds them explicitly.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Contact_SelectSchoolDashboardManifestViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectSchoolDashboardManifestViewModel)

    Public Sub New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

    End Sub


    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel,
                    Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent view model is given, the updateable parent doubles as it.
        Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

    End Sub
    'Code to add the Load code that will create as many ViewModels as required. 
    Public Function Add(Contact_SelectSchoolDashboardManifestModel As Contact_SelectSchoolDashboardManifestModel) As Contact_SelectSchoolDashboardManifestViewModel
        ' The row's constructor already appends it to VmList because Attach is True; ItemModel is
        ' set only after that constructor returns.
        Add = New Contact_SelectSchoolDashboardManifestViewModel(Me, True) With {.ItemModel = Contact_SelectSchoolDashboardManifestModel}
    End Function

    Public Async Function GetItemsAsync(VenueID As Guid, AcademicYear As Guid, FromDt As Date, ToDate As Date) As Task(Of ServerModelListReplyContext(Of Contact_SelectSchoolDashboardManifestModel))
        Dim ServerReply = Await (New ContactProxy(Me.UseMaster, False)).SelectSchoolDashboardManifestAsync(VenueID, AcademicYear, FromDt, ToDate)
        Await LoadListAsync(ServerReply)

        ' The full reply is returned so callers can check Success or read the models themselves.
        Return ServerReply
    End Function
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_SelectSchoolDashboardManifestModel)) As Task
        ' On failure the existing rows stay in place, but the collection list is still refreshed
        ' below.
        If ServerReply.Success Then
            'We need to clear the VMList
            Me.VmList.Clear()

            ' Rows are built and awaited one at a time, so VmList ends up in reply order; for
            ' example, three models give three rows, and the first becomes current.
            For Each Contact_SelectSchoolDashboardManifest In ServerReply.ModelList
                Dim NewContact_SelectSchoolDashboardManifestVM As New Contact_SelectSchoolDashboardManifestViewModel(Me, True) With {.ItemModel = Contact_SelectSchoolDashboardManifest}
                Await NewContact_SelectSchoolDashboardManifestVM.InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("VmList")
        End If
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

End Class
