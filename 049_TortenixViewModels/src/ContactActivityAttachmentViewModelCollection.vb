Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class ContactActivityAttachmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivityAttachmentViewModel)

    'Constructors----------------------------------------------------------------------
    ''' <summary>
    '''   This simple class level procedure is set up to handle the loading of a collection of view models
    '''   for the Contact Activity Attachment container view model.  From this constructor an empty collection of 
    '''   Contact Activity Attachment view models is returned and realized within the ViewModelBase class that implements 
    '''   the IViewModelBase interface.  In this particular instance, base for IChildViewModelBase, inherits IViewModelBase. 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    '''   This secondary constructor procedure is set up to handle the initial loading of a collection of view models
    '''   for the Contact Activity Attachment container view model.  From this constructor an empty collection of 
    '''   Contact Activity Attachment view models is returned and realized within the ViewModelBase class that implements 
    '''   the IViewModelBase interface.  In this particular instance, base for IChildViewModelBase, inherits IViewModelBase. 
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel">Parent Record Card View Model, ContactActivity</param>
    ''' <param name="ParentContainerViewModel">Parent Container View Model Object Reference, the parent view model to the view container</param>
    ''' <param name="ParentViewModel">Parent View Model Object Reference, according to the object class structure</param>
    ''' <param name="IsDependancyViewModel">Is this view model a dependancy view model</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        ' When no ParentViewModel is given, the record card acts as the parent.
        If ParentViewModel Is Nothing Then

            Me.ParentViewModel = ParentRecordCardViewModel

        Else
            Me.ParentViewModel = ParentViewModel

        End If

        ' This defaults to True, which makes GetItem and GetItemsByContactActivity skip
        ' LoadLookups.
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    'View Data Methods --------------------------------------------------------
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ContactActivityAttachmentModel))

        ' A failed reply leaves vmList untouched. The selection below is still reset if the old
        ' list has items.
        If ServerReply.Success Then

            vmList.Clear()

            For Each M In ServerReply.ModelList

                ' The new view model is not added to vmList here. It is only built with this
                ' collection passed to it, and the Count check below relies on vmList holding
                ' items after the loop.
                Dim NewTemp = New ContactActivityAttachmentViewModel(Me, True) With {.ItemModelBase = M}

            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        If vmList.Count > 0 Then

            SetSelected(-1, True)

        End If

    End Sub

    ''' <summary>
    '''   This procedure allows for the re-load of a recordcard level sub view model after the recordcard 
    '''   view model
    ''' </summary>
    ''' <param name="ItemList">List of Contact Activity Attachment models to load view models for</param>
    ''' <remarks></remarks>
    Public Sub LoadDependantList(ItemList As List(Of ContactActivityAttachmentModel))

        ' This replaces the collection instance instead of clearing it. The property change
        ' notices raised afterwards let bindings pick up the new instance.
        vmList = New ObservableCollection(Of ContactActivityAttachmentViewModel)

        For Each M In ItemList

            Dim NewTemp = New ContactActivityAttachmentViewModel(Me, True) With {.ItemModel = M}

        Next

        If vmList.Count > 0 Then

            SetSelected(-1, True)

        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    Public Function Add(ContactActivityAttachmentModel As ContactActivityAttachmentModel) As ContactActivityAttachmentViewModel

        ' ID is taken from the model's ContactActivityAttachment key, so that RefreshModifiedItem
        ' can find this item later.
        Dim temp = New ContactActivityAttachmentViewModel(Me, True) With {.ID = ContactActivityAttachmentModel.ContactActivityAttachment, .ItemModelBase = ContactActivityAttachmentModel}

        Return temp

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' FirstOrDefault gives Nothing when no item has this ID, and then nothing is raised.
        Dim tmp = (From List In vmList Where List.ID = ID).FirstOrDefault

        ' An empty property name tells INotifyPropertyChanged listeners that every property of the
        ' item changed.
        If tmp IsNot Nothing Then
            tmp.RaisePropertyChanged(String.Empty)
        End If

    End Sub

    'Update Stages Increment Method--------------------------------------------------------------
    ''' <summary>
    ''' Check for changes and update stages
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            Dim ChangeCount = (From CAAttachment In vmList
                                Where CAAttachment.ItemModelBase IsNot Nothing AndAlso
                                      CAAttachment.ItemModelBase.IsAddedOrModifiedOrDeleted).Count

            ' The Integer count converts to Boolean, so any nonzero count is True. UpdateStages
            ' rises by one per collection, not per item: three changed attachments still add 1.
            If ChangeCount Then
                ParentRecordCardViewModel.UpdateStages += 1

            End If

        End If

    End Sub

    'Design Time--------------------------------------------------------------
    Public Shared ReadOnly Property ContactActivityAttachmentViewModelCollection_DesignMode As ContactActivityAttachmentViewModelCollection
        Get
            ' The parameterless constructor leaves the parent references and IsDependancyViewModel
            ' unset. This instance is only fit for design-time display.
            Dim DesignModeCollection = New ContactActivityAttachmentViewModelCollection

            DesignModeCollection.vmList.Add(ContactActivityAttachmentViewModel.ContactActivityAttachmentViewModel_DesignMode)

            Return DesignModeCollection
        End Get
    End Property

    'Service Connection Methods------------------------------------------------------------------------------------------
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim Proxy As New ContactActivityAttachmentProxy
        Dim ServerReply = Await Proxy.GetContactActivityAttachmentAsync(ID, False)

        If ServerReply.Success Then

            ' A successful reply with no model leaves the list and selection as they were, and the
            ' reply is still returned.
            If ServerReply.Model IsNot Nothing Then

                vmList.Clear()

                Dim NewTemp = New ContactActivityAttachmentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                ' Lookups load only for a standalone collection. With the constructor default of
                ' True, they are skipped.
                If Not IsDependancyViewModel Then

                    LookupsLoaded = Await LoadLookups()

                End If

                ' Selection is set after lookups so that the selected item sees any loaded lookup
                ' data.
                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If


        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Gets the Contact Activity Attachment view model collection for the specified Contact Activity.  Calls the plugin service and returns
    ''' the resulting items(s) in an Contact Activity Attachment server list model reply context.
    ''' </summary>
    ''' <param name="ContactActivity"></param>
    ''' <returns>ContactActivityAttachmentModelListReplyContext</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByContactActivity(ContactActivity As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityAttachmentModel))

        Dim Proxy As New ContactActivityAttachmentProxy
        Dim ServerReply = Await Proxy.GetContactActivityAttachmentByContactActivityAsync(ContactActivity, False)

        LoadList(ServerReply)

        ' Lookups run even when the reply failed and LoadList left the list unchanged.
        If Not IsDependancyViewModel Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Updates the Contact Activity Attachment view model collection with the server.  First modified and deleted view models are
    ''' synchronised by calling the plugin and returning a server reply.  Next, added and modified view models are updated using 
    ''' the plugin and a resulting server reply is returned.  If a failed sync reply is returned, the operation is aborted and the results 
    ''' provided.
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    ''' <remarks></remarks>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        ' This default reply is the result when there is nothing to sync, delete or update.
        Dim ServerReply As New ServerReplyContext

        'Connect thru proxy to server plugin
        Dim Proxy = New ContactActivityAttachmentProxy

        'Items Deleted
        Dim syncContactActivityAttachmentModelList As New List(Of syncContactActivityAttachmentModel)
        Dim DeleteContactActivityAttachmentList As New List(Of Guid)

        ' A deleted item always goes to the delete list, even when its lookup has ModifyProperties.
        For Each CAAttachment In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            'Items requiring Modifying
            If CAAttachment.LKContactActivityAttachmentViewModel IsNot Nothing AndAlso
               CAAttachment.LKContactActivityAttachmentViewModel.ModifyProperties AndAlso Not CAAttachment.ItemModelBase.IsDeleted Then

                Dim syncContactActivityAttachmentModel = New syncContactActivityAttachmentModel

                With syncContactActivityAttachmentModel

                    .ContactActivityAttachment = CAAttachment.ContactActivityAttachment
                    .AttachmentName = CAAttachment.AttachmentName
                    .Attachment = CAAttachment.Attachment
                    .ContactActivity = CAAttachment.ContactActivity
                    .Disposition = CAAttachment.Disposition
                    .AttachmentType = CAAttachment.AttachmentType

                End With

                syncContactActivityAttachmentModelList.Add(syncContactActivityAttachmentModel)

            ElseIf CAAttachment.ItemModelBase.IsDeleted Then

                DeleteContactActivityAttachmentList.Add(CAAttachment.ContactActivityAttachment)

            End If

        Next

        ' The three server calls run in this order: sync, delete, full update. The first failure
        ' returns at once. Calls that already succeeded are not undone, so the server can hold a
        ' partial update.
        If syncContactActivityAttachmentModelList.Count > 0 Then

            ServerReply = Await Proxy.UpdateContactActivityAttachmentListToSyncAsync(True, syncContactActivityAttachmentModelList, False)

            If Not ServerReply.Success Then

                Return ServerReply

            End If

        End If

        If DeleteContactActivityAttachmentList.Count > 0 Then
            'Delete ContactActivityAttachment List
            ServerReply = Await Proxy.DeleteContactActivityAttachmentListToSyncAsync(True, DeleteContactActivityAttachmentList, False)

            If Not ServerReply.Success Then

                Return ServerReply

            End If

        End If

        'Items added or modified
        Dim ContactActivityAttachmentModelList = (From ContactActivityAttachmentViewModel In vmList Where ContactActivityAttachmentViewModel.ItemModelBase IsNot Nothing AndAlso ContactActivityAttachmentViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select ContactActivityAttachmentViewModel.ItemModel).ToList

        If ContactActivityAttachmentModelList.Count > 0 Then

            ServerReply = Await Proxy.UpdateContactActivityAttachmentListAsync(ContactActivityAttachmentModelList, False)

            If ServerReply.Success Then

                For Each ContactActivityAttachment In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    ' Each added or modified item costs one lookup call. A failed lookup is
                    ' skipped silently and does not change the returned reply.
                    Dim ServerModelReply = Await Proxy.ContactActivityAttachmentLookupItemAsync(ContactActivityAttachment.ContactActivityAttachment, False)

                    'Update the extended lookup information
                    If ServerModelReply.Success Then

                        If ContactActivityAttachment.LKContactActivityAttachmentViewModel IsNot Nothing Then

                            ContactActivityAttachment.LKContactActivityAttachmentViewModel.LKContactActivityAttachmentModel = ServerModelReply.Model

                        End If

                    End If


                Next

            End If

            'Update progress when running in the context of the record card view model
            'that contains this item list
            If ParentRecordCardViewModel IsNot Nothing Then

                ' Progress rises once whenever there was something to update, whether or not the
                ' update call succeeded.
                ParentRecordCardViewModel.UpdateProgress += 1

            End If

        End If

        ' When no list had items, this is the ServerReplyContext built at the start, with none of
        ' the calls made.
        Return ServerReply

    End Function

    'Lookup Methods------------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   This base function is overridden for each subclass and is an entry hook for the collection that has ability to
    '''   load associated lookups within the context of that collection.  Entry points are typically subclasses lower in
    '''   the hierarchy that contain sub lists within their hierarchy.  Therefore, only the trunk items required to load
    '''   the necessary view models have to be exposed and overridden.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'Set loadlookups result
        Return Await Task.FromResult(True)

    End Function

End Class
