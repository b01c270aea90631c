Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' Prospectus ViewModel Collection.
''' </summary>
Public Class ProspectusItem_SelectByVenueViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItem_SelectByVenueViewModel)

    ''' <summary>
    ''' Create an empty instance of the ViewModel Collection
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Create an instance of the ViewModel Collection without an UpdatableViewModel
    ''' Used for DropDownViewModels where a Collection represents a column of values in an DBTable
    ''' </summary>
    ''' <param name="ParentContainerViewModel">Parent QueryViewModel </param>
    Sub New(ParentContainerViewModel As IContainerViewModel)

        ' This constructor leaves both parent links empty and marks the collection as not a
        ' dependency.
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Default New Constructor
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">Parent Updateable ViewModel</param>
    ''' <param name="ParentContainerViewModel">Parent QueryViewModel</param>
    ''' <param name="ParentViewModel">Asoociated ReferenceViewModel</param>
    Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' Without a separate ParentViewModel, the updateable parent also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#Region " ViewModelCollection Members"
    ''' <summary>
    '''  Add a Model to the View Model Collection Not committed to the database.
    ''' </summary>
    ''' <param name="ProspectusItem_SelectByVenueModel">Model to be added</param>
    ''' <returns>New ProspectusItem_SelectByVenue ViewModel</returns>
    Public Overloads Function Add(ByVal ProspectusItem_SelectByVenueModel As ProspectusItem_SelectByVenueModel) As ProspectusItem_SelectByVenueViewModel

        Dim ViewModel As New ProspectusItem_SelectByVenueViewModel(Me, True) With {.ItemModel = ProspectusItem_SelectByVenueModel}

        Return ViewModel
    End Function

    ''' <summary>
    ''' Return a list of ProspectusItem_SelectByVenue DTO Models
    ''' </summary>
    Public Async Function GetItemsAsync(VenueID As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectByVenueModel))

        Dim ServerReply = Await New ProspectusItemProxy(UseMaster, False).SelectByVenueAsync(VenueID, LanguageCode)

        Await LoadListAsync(ServerReply)

        ' The reply is returned even when it failed, so the caller can check Success and its
        ' details.
        Return ServerReply
    End Function


    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ProspectusItem_SelectByVenueModel)) As Task
        ' On a failed reply the list is left as it was, so earlier items stay on display rather
        ' than being cleared.
        If ServerReply.Success Then
            VmList.Clear()

            For Each Item In ServerReply.ModelList
                ' Items are loaded one at a time and in server order; each data load finishes
                ' before the next view model is built.
                Await New ProspectusItem_SelectByVenueViewModel(Me, True) With {.ItemModel = Item}.InitialiseDataloadAsync()
            Next

            ' Change is signalled once after the whole list is rebuilt, not once per item.
            RaisePropertyChanged("vmList")
        End If

        ' Runs on success and failure alike, so the current record is reset to the first item
        ' either way.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region


End Class
