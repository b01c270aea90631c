' Wraps contact activity item records, fetched through ContactActivityItemProxy, in
' ContactActivityItemViewModel objects held in VmList, and supplies localised column headings for
' them. Each Get method fetches a server reply and hands it to LoadListAsync. LoadListAsync
' optionally clears VmList, builds and initialises one view model per model, then raises change
' notices for VmList and VmFilteredList. For saving, IncrementUpdateStages raises the root's
' UpdateStages counter, and UpdateListAsync sends pending changes, runs per-item hooks, raises
' UpdateProgress, then accepts changes and drops deleted rows.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ContactActivityItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivityItemViewModel)

    ''' <summary>
    ''' The root, parent and flags are assigned before InitialiseViewModel so that it runs with them
    ''' already set. IsDependancyViewModel defaults to True, which makes the item loaders skip
    ''' LoadLookupsAsync.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region " Column Label Properties "

    ''' <summary>
    ''' Every label property follows the same two-step lookup. UserGetLabelDsc fills returnValue
    ''' through its reference argument and returns True when a user label exists. When it returns
    ''' False, XperiosLanguage supplies the text for the key, with the second argument as the
    ''' default. For example, with no user label, ContactActivity_ColLabel asks for key
    ''' "ContactActivity" with default "Contact Activity".
    ''' </summary>
    Public ReadOnly Property Annotation_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("Annotation", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("Annotation", "Annotation")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property BCCopy_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("BCCopy", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("BCCopy", "BCCopy")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property CCopy_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("CCopy", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("CCopy", "CCopy")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ContactActivity_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("ContactActivity", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ContactActivityItem_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("ContactActivityItem", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("ContactID", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property LinkID_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("LinkID", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("LinkID", "Link ID")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property LinkType_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("LinkType", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("LinkType", "Link Type")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property NonDelivery_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("NonDelivery", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("NonDelivery", "Non Delivery")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property NonDeliveryAcknowledged_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("NonDeliveryAcknowledged", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("NonDeliveryAcknowledged", "Non Delivery Acknowledged")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property NonDeliveryNotes_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("NonDeliveryNotes", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("NonDeliveryNotes", "Non Delivery Notes")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property Recipient_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("Recipient", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("Recipient", "Recipient")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property SubstitutionValues_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("SubstitutionValues", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ToAddress_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("ToAddress", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("ToAddress", "To Address")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ViewedDate_ColLabel As String
        Get
            Dim returnValue As String = ""
            If (Not UserGetLabelDsc("ViewedDate", returnValue)) Then
                returnValue = XperiosLanguage.GetLanguageString("ViewedDate", "Viewed Date")
            End If
            Return returnValue
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Adds at most one stage per collection, however many items changed: with three modified items
    ''' UpdateStages still rises by 1. Items whose ItemModelBase is Nothing are ignored. Without a
    ''' root view model, nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        ' Add root viewmodel to the UpdateQueue
        If (Not RootViewModel Is Nothing) AndAlso (VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0) Then
            RootViewModel.UpdateStages += 1
        End If

    End Sub

    ''' <summary>
    ''' The list is replaced only when the reply succeeds and carries a model. On failure the
    ''' existing items stay, and the reply is returned either way so the caller can inspect it.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim reply As ServerModelReplyContext(Of ContactActivityItemModel)
        Dim mp As New ContactActivityItemProxy(UseMaster, False)

        reply = Await mp.GetContactActivityItemModelAsync(ID)

        If (reply.Success AndAlso Not reply.Model Is Nothing) Then

            ' Clear List
            VmList.Clear()
            ' Add item to list
            Await New ContactActivityItemViewModel(Me, True, reply.Model, Nothing, False).InitialiseDataloadAsync()

            ' Only a standalone collection loads its own lookups.
            If (Not IsDependancyViewModel) Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        Return reply

    End Function
    ''' <summary>
    ''' Pages through the full list, with archived rows included as XperiosViewModel.IncludeArchive
    ''' decides. The list is cleared only when Offset is 0. Offset 0 with Take 50 replaces the
    ''' contents, and a following call with Offset 50 appends the next 50 rows. Lookups are not
    ''' loaded here.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Int32, ByVal Take As Int32) As Task(Of ServerReplyContext)

        Dim reply As ServerModelListReplyContext(Of ContactActivityItemModel)

        Using mp As New ContactActivityItemProxy(UseMaster, False)

            reply = Await mp.GetContactActivityItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            'Load list into collection
            Await LoadListAsync(reply, (Offset = 0))

            Return reply.ToServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' ClearList defaults to False, so results are appended to whatever VmList already holds, and
    ''' no duplicate check is made. Lookups are loaded for a standalone collection even when the
    ''' reply failed. The typed reply is returned, so the caller also gets the model list.
    ''' </summary>
    Public Async Function GetItemsByRecipientAsync(ByVal Recipient As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))

        Dim reply As ServerModelListReplyContext(Of ContactActivityItemModel)

        reply = Await New ContactActivityItemProxy(UseMaster, False).GetContactActivityItemModelListByRecipientAsync(Recipient)

        Await LoadListAsync(reply, ClearList)

        If (Not IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply

    End Function
    ''' <summary>
    ''' Same flow as GetItemsByRecipientAsync, filtered by contact ID.
    ''' </summary>
    Public Async Function GetItemsByContactIDAsync(ByVal ContactID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))

        Dim reply As ServerModelListReplyContext(Of ContactActivityItemModel)

        reply = Await New ContactActivityItemProxy(UseMaster, False).GetContactActivityItemModelListByContactIDAsync(ContactID)

        Await LoadListAsync(reply, ClearList)

        If (Not IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply

    End Function
    ''' <summary>
    ''' Same flow as GetItemsByRecipientAsync, filtered by the owning contact activity.
    ''' </summary>
    Public Async Function GetItemsByContactActivityAsync(ByVal ContactActivity As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))

        Dim reply As ServerModelListReplyContext(Of ContactActivityItemModel)

        reply = Await New ContactActivityItemProxy(UseMaster, False).GetContactActivityItemModelListByContactActivityAsync(ContactActivity)

        Await LoadListAsync(reply, ClearList)

        If (Not IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply

    End Function
    ''' <summary>
    ''' LinkID is nullable and is passed to the proxy unchanged.
    ''' </summary>
    Public Async Function GetItemsByLinkTypeLinkIDAsync(ByVal LinkType As Int32, ByVal LinkID As Nullable(Of Guid), Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))

        Dim reply As ServerModelListReplyContext(Of ContactActivityItemModel)

        reply = Await New ContactActivityItemProxy(UseMaster, False).GetContactActivityItemModelListByLinkTypeLinkIDAsync(LinkType, LinkID)

        Await LoadListAsync(reply, ClearList)

        If (Not IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply

    End Function

    ''' <summary>
    ''' On an unsuccessful reply nothing changes and no change notice is raised. On success the
    ''' items are initialised one at a time, in the order the server returned them.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ContactActivityItemModel), Optional ByVal ClearList As Boolean = True) As Task

        If (ServerReply.Success) Then
            ' Clear List
            If (ClearList) Then
                VmList.Clear()
            End If
            ' Add Items to list
            For Each x In ServerReply.ModelList
                Await New ContactActivityItemViewModel(Me, True, x, Nothing, False).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges models into the list by their ContactActivityItem key. A matching view model gets its
    ''' ItemModel replaced, and a model with no match gets a new view model. Either way the item is
    ''' reinitialised and its linked tables are loaded. Items not present in ItemList are left in
    ''' place, and no change notice is raised.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ContactActivityItemModel)) As Task

        For Each ModelItem In ItemList

            Dim vmItem As ContactActivityItemViewModel = (From x As ContactActivityItemViewModel In VmList
                                                    Where x.ContactActivityItem = ModelItem.ContactActivityItem).FirstOrDefault
            If (vmItem Is Nothing) Then
                vmItem = New ContactActivityItemViewModel(Me, True, ModelItem, Nothing, False)
            Else
                vmItem.ItemModel = ModelItem
            End If
            Await vmItem.InitialiseDataloadAsync()

            Await vmItem.GetLinkedTablesAsync

        Next

    End Function

    ''' <summary>
    ''' Only items whose IsUpdateRequired returns True for the given action are sent, in a single
    ''' proxy call.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.SystemOrUserModified) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext
        Dim mp As New ContactActivityItemProxy(UseMaster, False)

        'Update the database
        Dim ItemList As List(Of ContactActivityItemModel) = (From x In VmList
                                                       Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                       Select x.ItemModel).ToList

        ' With nothing to send, the server call and the progress increment are skipped, but the
        ' post-update hooks below still run for every item.
        If (ItemList.Count > 0) Then

            reply = Await mp.UpdateContactActivityItemModelListAsync(ItemList)

            ' Returning here leaves every change unaccepted, so a later call would retry the same
            ' items.
            If (Not reply.Success) Then
                Return reply
            End If

            ' WasAddedOrModifiedOrDeleted is checked after the server call; the first failing hook
            ' stops the rest and is returned.
            For Each vm In (From x In VmList
                            Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                reply = Await vm.AfterUpdateUserCodeAsync

                If (Not reply.Success) Then
                    Return reply
                End If

            Next
            ' Update update stage on root model
            If (Not RootViewModel Is Nothing) Then
                ' Progress rises once per collection, matching the single stage added by
                ' IncrementUpdateStages when changes were pending.
                RootViewModel.UpdateProgress += 1
            End If

        End If

        ' This hook runs for every item, whether or not it was changed. On the first failure only
        ' that item's Modified flag is cleared, and the accept step below is skipped.
        For Each vm In VmList
            reply = Await vm.AfterUpdateProcessUserCodeAsync
            If (Not reply.Success) Then
                vm.Modified = False
                Return reply
            End If
        Next

        'Accept changes 
        For Each x In (From item As ContactActivityItemViewModel In VmList
                       Where Not item.ItemModelBase Is Nothing AndAlso item.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The query is copied with ToList before the loop so that VmList.Remove can run inside
            ' it without breaking the enumeration. Items that are Deleted after accepting are
            ' dropped from the list.
            x.ItemModel.AcceptAllChanges()
            If (x.ItemModel.ObjectState = ObjectStateEnum.Deleted) Then
                VmList.Remove(x)
            End If
        Next

        ' This is the last hook reply. If VmList is empty and nothing was sent, it is the fresh
        ' ServerReplyContext created at the start.
        Return reply

    End Function

    ''' <summary>
    ''' This collection has no lookups, so the result is always True and callers set LookupsLoaded
    ''' to True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
