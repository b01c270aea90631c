Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Collection of selectable pay claim items for one teacher, filled from the data service
''' reply.
''' </summary>
Public Class TeacherPayClaim_SelectPayClaimViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectPayClaimViewModel)

#Region "Constructors"
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Creates a new instance of this object when only the ParentViewModelContainer is supplied.
    ''' Sets the ParentUpdateableViewModel and ParentViewModel to null.
    ''' </summary>
    ''' <param name="ParentContainerViewModel">the parent view model container for this view models</param>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        ' The parent references are assigned above first, so initialisation and the toolbar
        ' set-up run with them already in place.
        Call Me.InitialiseViewModel()

        Call Me.DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Creates a new instance of this object when the ParentUpdateableViewModel and ParentViewModelContainer
    ''' are supplied.  When no ParentViewModel is supplied the ParentUpdateableViewModel is used.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">the parent updateable view model for this view models</param>
    ''' <param name="ParentContainerViewModel">the parent view model container for this view models</param>
    ''' <param name="ParentViewModel">the parent view model for this view models</param>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        Call Me.InitialiseViewModel()
        Call Me.DefineMenuToolBar()

    End Sub

    Public Overloads Function Add(TeacherPayClaim_SelectPayClaimModel As TeacherPayClaim_SelectPayClaimModel) As TeacherPayClaim_SelectPayClaimViewModel

        Return New TeacherPayClaim_SelectPayClaimViewModel(Me, True) With {.ItemModel = TeacherPayClaim_SelectPayClaimModel}

    End Function

#End Region

#Region "Refresh"
    ''' <summary>
    ''' Refresh an individual record within the current collection
    ''' </summary>
    ''' <param name="ID">Is the ID of the record within the collection.</param>
    ''' <remarks>The Collection ID is the same as the base ID of the record</remarks>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)


    End Sub

    ''' <summary>
    ''' Fetches the pay claims for one teacher and reloads this collection from the reply.
    ''' </summary>
    Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimModel))

        Dim ServerReply = Await New TeacherPayClaimProxy(Me.UseMaster, False).SelectPayClaimAsync(TeacherID)

        Await Me.LoadListAsync(ServerReply)

        ' The reply is returned after loading so the caller can still check Success on it.
        Return ServerReply

    End Function

#Region "Load"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimModel)) As Task

        ' Existing items are cleared only when the reply succeeded. A failed reply leaves the
        ' previous items in place.
        If ServerReply.Success = True Then
            Me.VmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                Dim NewVm = New TeacherPayClaim_SelectPayClaimViewModel(Me, True) With {.ItemModel = ItemModel}
                ' Each item's data load is awaited in turn. Items are therefore prepared one
                ' at a time in the order the server returned them, and the change notification
                ' fires only after all of them have loaded.
                Await NewVm.InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("vmList")
        End If

        ' This runs whether or not the reply succeeded, so even a failed fetch still refreshes
        ' the list and keeps the current record.
        Me.RefreshCollectionList(SetCurrentRecordEnum.ToCurrent)

    End Function

#End Region

#End Region

End Class
