Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TuitionApplicant_SelectAssociatedHiresViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectAssociatedHiresViewModel)

#Region " Constructors "
    ''' <summary>
    ''' Create a new unparented, empty list
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Create a new list with a parent view model, but no view model data
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' Set the class variables
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        ' Only this constructor sets IsDependancyViewModel; the other constructors leave it
        ' unchanged.
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Initialise the view model
        InitialiseViewModel()

        ' Initialise the menu toolbars
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Create a new list with a parent view model
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' If no separate parent is given, the updateable parent is also used as the parent
        ' view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Initialise the view model
        InitialiseViewModel()

        ' Initialise the menu toolbars
        DefineMenuToolBar()
    End Sub
#End Region

    Public Function Add(TuitionApplicant_SelectAssociatedHiresModel As TuitionApplicant_SelectAssociatedHiresModel) As TuitionApplicant_SelectAssociatedHiresViewModel
        Add = New TuitionApplicant_SelectAssociatedHiresViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectAssociatedHiresModel}
    End Function

    ''' <summary>
    ''' Loads the hires for the tuition applicant with this ID into the list.
    ''' </summary>
    Public Async Function GetItemsAsync(TuitionApplicant As System.Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectAssociatedHiresModel))
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectAssociatedHiresModel) = Await New TuitionApplicantProxy(UseMaster, False).SelectAssociatedHiresAsync(TuitionApplicant)
        Await LoadListAsync(ServerReply)

        ' The reply is returned even when it failed, so the caller can check Success itself.
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectAssociatedHiresModel)) As System.Threading.Tasks.Task

        If ServerReply.Success Then
            ' On a failed reply the existing items are kept, not cleared, but the current
            ' record is still refreshed below.
            VmList.Clear()
            ' Populate a view model for each model item in the list
            For Each Model As TuitionApplicant_SelectAssociatedHiresModel In ServerReply.ModelList

                ' Each item's data load is awaited before the next one is created, so items
                ' load one at a time in the order the server returned them.
                Await (New TuitionApplicant_SelectAssociatedHiresViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()

            Next

            ' Raise a list changed event
            RaisePropertyChanged("vmList")
        End If

        ' Ensures the correct current record is set after the data load.
        RefreshCollectionList()
    End Function

End Class
