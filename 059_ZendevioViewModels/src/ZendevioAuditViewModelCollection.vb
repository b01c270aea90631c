Imports System.ComponentModel.DataAnnotations
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

''' <summary>
''' Collection of audit view models that loads records from the data service, saves changed ones
''' back, and reports save stages and progress to the parent.
''' </summary>
Public Class ZendevioAuditViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioAuditViewModel)

#Region " Public Methods And Properties "

    '--------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub


    '--------------------------------------------------------------------------------
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            ' With no separate parent given, the updateable parent also serves as the parent view
            ' model.
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Runs after the parent references and dependency flag are set.
        InitialiseViewModel()

        'Define Actions
        DefineMenuToolBar()

    End Sub

    '--------------------------------------------------------------------------------
    Public Sub IncrementUpdateStages()

        '*
        '* Increment the User Defined Update Stage Count
        '*     Count of how many levels deep are we saving
        '*
        If Me.ParentUpdateableViewModel IsNot Nothing Then
            ' A stage is counted only when at least one item has pending changes, so an empty or
            ' unchanged list adds nothing.
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                Me.ParentUpdateableViewModel.UpdateStages += 1
            End If
        End If

    End Sub


    '--------------------------------------------------------------------------------
    Public Overloads Shared ReadOnly Property ZendevioAuditViewModelCollection_DesignMode As ZendevioAuditViewModelCollection
        Get
            Dim x As ZendevioAuditViewModelCollection

            'Create the Collection
            x = New ZendevioAuditViewModelCollection

            'Populate Collection
            x.VmList.Add(ZendevioAuditViewModel.ZendevioAuditViewModel_DesignMode)

            'Return the Collection
            Return x
        End Get
    End Property

    '--------------------------------------------------------------------------------
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of ZendevioAuditModel)

        'Load the Item Model
        Using ZendevioAuditProxy As New ZendevioAuditProxy(UseMaster)
            ServerReply = Await ZendevioAuditProxy.GetZendevioAuditAsync(ID)
        End Using

        ' On failure, or with no model returned, the current list is left as it is and the reply
        ' is still returned.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

            '*
            '* If we get to here, it means the User did not press the Cancel Button
            '* Or we saved successfully, so this should now be seen as being valid
            '* So its now OK to Add the new ChildVM items
            '* 
            Me.VmList.Clear()

            '*
            '* Create a new Record - Pass the Model to Set the VM with
            '* Use the Method so we can specify our Own Model
            '*
            Await New ZendevioAuditViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()

            ' Dependency collections skip loading lookups.
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            RefreshCollectionList()

            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")

        End If

        Return ServerReply

    End Function


    '--------------------------------------------------------------------------------
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of ZendevioAuditModel)

        'Load the Item Model
        Using ZendevioAuditProxy As New ZendevioAuditProxy(UseMaster)
            ServerReply = Await ZendevioAuditProxy.GetZendevioAuditListAsync(False, Offset, Take)
        End Using

        ' The first page (Offset 0) replaces the list, and later pages such as Offset 50 are
        ' appended to it.
        Await Me.LoadListAsync(ServerReply, Offset = 0)

        Return ServerReply.ToServerReplyContext

    End Function

    '--------------------------------------------------------------------------------
    Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioAuditModel))

        'Load the Item Model
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioAuditModel)
        Using ZendevioAuditProxy As New ZendevioAuditProxy(UseMaster)
            ServerReply = Await ZendevioAuditProxy.GetZendevioAuditByZendevioIDAsync(ZendevioID)
        End Using
        Await LoadListAsync(ServerReply)

        ' Lookups load even when the server reply failed.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    '--------------------------------------------------------------------------------
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioAuditModel), Optional ClearList As Boolean = True) As Task

        '*
        '* Load the Passed List Into the VMs
        '*
        If ServerReply.Success Then

            '*
            '* If we get to here, it means the User did not press the Cancel Button
            '*
            If ClearList = True Then Me.VmList.Clear()

            '*
            '* Create the ChildVM Items
            '*
            For Each Item In ServerReply.ModelList

                Await New ZendevioAuditViewModel(Me, True, Item).InitialiseDataloadAsync()

            Next

            ' Reached only on success, so a failed reply leaves the existing items in place.
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")

        End If

        'Refresh the List Index so Navigation Methods Work Correctly
        RefreshCollectionList()

    End Function

    '--------------------------------------------------------------------------------
    Public Overloads Async Function LoadDependantListAsync(ItemList As List(Of ZendevioAuditModel)) As Task

        Dim ItemViewModel As ZendevioAuditViewModel

        '*
        '* If we get to here, it means the User did not press the Cancel Button
        '* Or we saved successfully, so this should now be seen as being valid
        '* So its now OK to Add the new ChildVM items
        '* 
        For Each item In ItemList

            '*
            '* Check if the VM is already in the Collection
            '* If it is readify
            '*
            ItemViewModel = Me.VmList.Where(Function(x) x.ZendevioAudit = item.ZendevioAudit).FirstOrDefault()
            ' Items are matched on ZendevioAudit, so an existing view model gets the new model
            ' instead of a duplicate being made. Items missing from ItemList stay in the list.
            If ItemViewModel Is Nothing Then
                ItemViewModel = New ZendevioAuditViewModel(Me, True, item)
            Else
                ItemViewModel.ItemModel = item
            End If

            '*
            '* Load the Dependant List Items
            '*
            Await ItemViewModel.InitialiseDataloadAsync()

            '*
            '* Load any Dependant List Items
            '*
            Await ItemViewModel.GetLinkedTablesAsync()

        Next

        Me.RefreshCollectionList()

    End Function

    ''' <summary>
    ''' Order: send pending items, run the after-update code, advance parent progress, run the
    ''' after-process code for every item, then accept changes and drop deleted records.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        'Save the Records
        Dim ReplyObj As New ServerReplyContext

        'Send to Server to Update Model in Database

        Dim ZendevioAuditList = (From GroupItem In Me.VmList Where GroupItem.ItemModelBase IsNot Nothing AndAlso GroupItem.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select GroupItem.ItemModel).ToList
        ' With nothing pending there is no server call and progress is not advanced, but the
        ' after-process and accept steps still run.
        If ZendevioAuditList.Count > 0 Then
            Using AuditProxy As New ZendevioAuditProxy(UseMaster)
                ReplyObj = Await AuditProxy.UpdateZendevioAuditListAsync(ZendevioAuditList)
            End Using
            If ReplyObj.Success = False Then Return ReplyObj

            '*
            '* Increment the Update Stages Count so we know what stage we are saving
            '*
            For Each ZendevioAudit In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ReplyObj = Await ZendevioAudit.AfterUpdateUserCodeAsync()
                ' The first failure returns at once, so later items and the progress step are
                ' skipped.
                If ReplyObj.Success = False Then Return ReplyObj
            Next

            '*
            '* Update Progress Counter
            '*     Count of how many levels deep are we saving
            '*
            If Me.ParentUpdateableViewModel IsNot Nothing Then
                ' This pairs with the stage added in IncrementUpdateStages, which is also counted
                ' only when changes exist.
                Me.ParentUpdateableViewModel.UpdateProgress += 1
            End If

        End If

        '*
        '* Run the AfterProcessSaveUserCode so the child vm can also Update 
        '* its own List Models
        '*
        For Each ZendevioAudit In Me.VmList
            ' Runs for every item, whether or not anything was sent.
            ReplyObj = Await ZendevioAudit.AfterUpdateProcessUserCodeAsync()
            If ReplyObj.Success = False Then
                ' Only the failing item is unmarked. Changes are not accepted for any item before
                ' the return.
                ZendevioAudit.Modified = False
                Return ReplyObj
            End If
        Next

        '*
        '* Accept Changes into the Model so the Add and Modify OBject States are Unset
        '*
        For Each ZendevioAudit In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' ToList takes a copy first, so removing items from VmList inside this loop does not
            ' break the enumeration.
            ZendevioAudit.ItemModel.AcceptAllChanges()
            If ZendevioAudit.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(ZendevioAudit)
            End If
        Next

        Return ReplyObj

    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' This collection has no lookups, so the result is always True.
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
