Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds one view model per in-force diary entry returned for an activity plan, academic year and
''' date, and rebuilds the list on each successful load.
''' </summary>
Public Partial Class Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Creates a new instance of the Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection class
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the ParentViewModel-dependant Diary_SelectInForceDiaryForActivityAcademicYearStartDateCollection,
    ''' bound to the given ParentContainerViewModel.
    ''' </summary>
    ''' <param name="ParentContainerViewModel">The ParentContainerViewModel who provides the Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModels with parental data loading
    ''' control. This ParentContainerViewModel cannot be null, and must derive directly from ParentViewModelBase.</param>
    ''' <remarks>The ParentViewModel must be generalised as a ParentContainerViewModel on construction, because the ParentViewModels of
    ''' dependent ViewModels can only be accessed as a ParentContainerViewModel by child ViewModels - do do otherwise would casue circular references.
    ''' For this reason, ParentContainerViewModels must be defined in interface form for the child viewModels to consume, hence they must also be 'generalised' during construction.</remarks>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' This constructor has only a container parent, so both parent references are cleared and
        ' the collection is not marked as a dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the ParentViewModel-dependant Diary_SelectInForceDiaryForActivityAcademicYearStartDateCollection.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">The ParentViewModel who provides the Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModels with parental data loading
    ''' control. This ParentViewModel may not be null and must be defined in interface form.
    ''' </param>
    ''' <param name="ParentContainerViewModel">The ParentContainerViewModel who corresponds to the ParentViewModel, and who provides the Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModels with child data loading
    ''' control. This ParentContainerViewModel may not be null and must be defined in interface form. The ParentContainerViewModel must be generalised as an interface 
    ''' type when defined during construction, because the ParentViewModels of dependent ViewModels can only be written to their children as ParentContainerViewModels.
    ''' To do otherwise would cause circular references.
    ''' </param>
    ''' <param name="ParentViewModel">The ConcreteParentViewModel may be optionally provided, used in situations where a ParentContainerViewModel
    ''' is not the ParentViewModel. This parent (if provided), governs the update state of all Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModels.
    ''' </param>
    ''' <remarks>The ParentViewModel must be generalised as a ParentContainerViewModel on construction, because the ParentViewModels of
    ''' dependent ViewModels can only be accessed as a ParentContainerViewModel by child ViewModels - do do otherwise would casue circular references.
    ''' For this reason, ParentContainerViewModels must be defined in interface form for the child viewModels to consume, hence they must also be 'generalised' during construction.</remarks>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' If no separate parent is given, the updateable parent also governs the update state of
        ' every entry.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "Collection-Specific Methods"

    ''' <summary>
    ''' Adds a Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel based on the given model to the collection
    ''' </summary>
    ''' <param name="Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel">The model to be used to create the Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel.</param>
    ''' <returns>The newly-created Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel.</returns>
    Public Shadows Function Add(Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel As Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel) As Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel
        ' Shadows hides the base Add, so a call through a base-typed reference runs the base Add
        ' instead of this one.
        Return New Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel(Me, True) With {.ItemModel = Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel}
    End Function


#End Region

#Region "Public Overridable Loading Methods"

    ''' <summary>
    ''' Asynchronously reads a collection of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModels directly from the server.
    ''' </summary>
    ''' <param name="ActivityPlan">The ActivityPlan GUID.</param>
    ''' <param name="AcademicYear">The AcademicYear GUID.</param>
    ''' <param name="AsAtDate">The AsAtDate Date.</param>
    ''' <returns>A ServerReplyContext.</returns>
    Public Overridable Async Function GetItemsAsync(ByVal ActivityPlan As Global.System.Guid, ByVal AcademicYear As Global.System.Guid, ByVal AsAtDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel))
        ' A new proxy is made per call, using this collection's UseMaster setting.
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel) = Await New DiaryProxy(Me.UseMaster, False).SelectInForceDiaryForActivityAcademicYearStartDateAsync(ActivityPlan, AcademicYear, AsAtDate)
        Await LoadListAsync(ServerReply)
        ' The reply is returned even when it failed, so callers can check Success themselves.
        Return ServerReply
    End Function

            


#End Region

#Region "Collection Data Population"

    ''' <summary>
    ''' The reply of the last load (GetItemsAsync), failed or not.
    ''' </summary>
    Public Property LastServerReplyContext As ServerReplyContext

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel)) As Task
        ' The reply is kept before the Success check, so a failed reply is also recorded.
        Me.LastServerReplyContext = ServerReply
        If ServerReply.Success Then
            ' The list is cleared only on success, so a failed load leaves the earlier entries in
            ' place.
            VmList.Clear()
            For Each Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel As Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel In ServerReply.ModelList
                ' Each entry's data load is awaited before the next starts, so entries load one at
                ' a time in server order and one slow entry delays the rest.
                Dim MyContext = Await (New Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel(Me, True) With {.ItemModel = Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel}).InitialiseDataloadAsync()
            Next
            ' Change notification is raised only after all entries have finished their own loads.
            RaisePropertyChanged("vmList")
        End If
        ' The displayed list is refreshed whether or not the load succeeded.
        Me.RefreshCollectionList()
    End Function

#End Region

End Class
