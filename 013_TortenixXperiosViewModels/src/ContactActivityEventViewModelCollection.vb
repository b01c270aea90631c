Option Explicit On
Option Infer On
Option Strict On

Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.ClientApi
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Keeps the view models for contact activity events, loads them from the server, and sends
''' back only those whose change state needs an update.
''' </summary>
Public Class ContactActivityEventViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivityEventViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Create the view model, linked to its parent and root view models.
    ''' </summary>
    ''' <param name="RootViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    ''' <remarks></remarks>
    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)

        'Store root view model.
        Me.SetRootViewModel(RootViewModel)

        'Store parent view model.
        Me.ParentViewModel = ParentViewModel

        'Flag If this is a dependancy view model.
        Me.IsDependancyViewModel = IsDependancyViewModel

        'This is a Collection only ViewModel.
        Me.ComplexViewModel = False

        'Initialise the View Model.
        Me.InitialiseViewModel()

    End Sub

#End Region

#Region " Translatable Column/Field Names "

    Public ReadOnly Property AdditionalInfo_ColLabel As String
        Get

            ' A user-defined label takes precedence; otherwise the language string is used,
            ' with the English text as the fallback. Nothing is cached, so every read repeats
            ' the lookup.
            Dim Label As String = ""
            If UserGetLabelDsc("AdditionalInfo", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("AdditionalInfo", "Additional Info")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property ContactActivityEvent_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("ContactActivityEvent", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ContactActivityEvent", "Contact Activity Event")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("ContactActivityItem", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property DeviceType_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("DeviceType", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DeviceType", "Device Type")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property Email_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("Email", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property EventDateTime_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("EventDateTime", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property EventType_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("EventType", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            End If

            Return Label

        End Get
    End Property

    Public ReadOnly Property IPAddress_ColLabel As String
        Get

            Dim Label As String = ""
            If UserGetLabelDsc("IPAddress", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("IPAddress", "IPAddress")
            End If

            Return Label

        End Get
    End Property

#End Region

#Region " Public Managers "

    ''' <summary>
    ''' If any items in the collection have been updated then increment the update stages.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Me.RootViewModel IsNot Nothing Then

            ' Any single changed, added or deleted item is enough; the count of such items
            ' does not matter.
            If Me.VmList.Where(Function(x)
                                   Return x.ItemModelBase IsNot Nothing AndAlso
                                   x.ItemModelBase.IsAddedOrModifiedOrDeleted
                               End Function).Count <> 0 Then

                ' The stage count goes up by one per call, however many items changed, and
                ' nothing happens without a root view model.
                Me.RootViewModel.UpdateStages += 1

            End If

        End If

    End Sub

    Public ReadOnly Property OrderedEventList As IEnumerable(Of ContactActivityEventViewModel)
        Get

            ' Newest events come first; events with the same time are ordered by
            ' EventTypeOrder ascending. The query is deferred, so it is re-run on each read
            ' and reflects the current filter.
            Return From x In VmFilteredList
                   Order By x.EventDateTime Descending,
                            x.EventTypeOrder

        End Get
    End Property

    ''' <summary>
    ''' Get a single ContactActivityEvent and add it to ViewModel list.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply = Await (New ContactActivityEventProxy(Me.UseMaster)).
                                GetContactActivityEventModelAsync(ID)

        If ServerReply.Success AndAlso
           ServerReply.Model IsNot Nothing Then

            'If the item is being reloaded from the server then clear the existing list 
            'of the new item.
            Me.VmList.Clear()

            ' The new view model is not held here; the collection passed as its parent is its
            ' only link to this list.
            Await New ContactActivityEventViewModel(Me,
                                                    True,
                                                    ServerReply.Model).InitialiseDataloadAsync

            ' Dependency collections skip lookups, leaving that to the owning view model.
            If Me.IsDependancyViewModel = False Then

                Me.LookupsLoaded = Await Me.LoadLookupsAsync

            End If

            'Flag to the UI that a refresh is required.
            Me.RaisePropertyChanged("VmList")
            ' The filtered list is raised as well because it is derived from VmList.
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return ServerReply

    End Function


    ''' <summary>
    ''' Get the list of matching ContactActivityEvents from the server.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityEventModel)

        Using Proxy As New ContactActivityEventProxy(Me.UseMaster)

            ServerReply = Await Proxy.GetContactActivityEventModelListAsync(XperiosViewModel.IncludeArchive,
                                                                            Offset,
                                                                            Take)

            ' Only the first page replaces the list; later pages append. For example, Offset 0
            ' and Take 50 reloads, then Offset 50 and Take 50 adds the next 50.
            Await LoadListAsync(ServerReply,
                                ClearList:=(Offset = 0))

            ' The reply is built before the Using block ends, so the proxy is disposed only
            ' after the return value exists.
            Return ServerReply.ToServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Get the lists of matching items from the server and add them to ViewModel list.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByContactActivityItemAsync(ContactActivityItem As Guid,
         Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityEventModel))

        Dim ServerReply = Await (New ContactActivityEventProxy(Me.UseMaster)).
                                GetContactActivityEventModelListByContactActivityItemAsync(ContactActivityItem)


        ' ClearList defaults to False here, so repeated calls add to the list unless the
        ' caller asks for a clear.
        Await LoadListAsync(ServerReply, ClearList)

        'Load the lookup tables required for selectable columns.
        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Get the lists of matching items from the server and add them to ViewModel list.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByContactActivityItemEventDateTimeAsync(ContactActivityItem As Guid,
                                                                          EventDateTime As Date,
         Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityEventModel))

        Dim ServerReply = Await (New ContactActivityEventProxy(Me.UseMaster)).
                                GetContactActivityEventModelListByContactActivityItemEventDateTimeAsync(ContactActivityItem,
                                                                                                        EventDateTime)

        Await LoadListAsync(ServerReply, ClearList)

        'Load the lookup tables required for selectable columns.
        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Load a list of models into the ViewModel list.
    ''' </summary>
    ''' <param name="ServerReply">The contextural list of ContactActivityEventModels to load.</param>
    ''' <param name="ClearList">So the list prior to adding new items.</param>
    ''' <remarks></remarks>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ContactActivityEventModel),
         Optional ClearList As Boolean = True) As Task

        ' On a failed reply the list is left untouched and the UI is not told to refresh.
        If ServerReply.Success Then
            'Add these items to the list.

            'If the items are being reloaded from the server then clear the existing list 
            'of the new items.
            If ClearList Then Me.VmList.Clear()

            For Each Model In ServerReply.ModelList

                Await New ContactActivityEventViewModel(Me,
                                                        True,
                                                        Model).InitialiseDataloadAsync

            Next

            'Flag to the UI that a refresh is required.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Load a list of models into the ViewModel list.
    ''' </summary>
    ''' <param name="ItemList">The list of ContactActivityEventModels to load.</param>
    ''' <remarks></remarks>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ContactActivityEventModel)) As Task

        ' Items are matched on ContactActivityEvent; entries already in VmList that are absent
        ' from ItemList are kept, and no property change is raised.
        For Each Model In ItemList

            Dim ViewModel = (From x In Me.VmList
                             Where x.ContactActivityEvent = Model.ContactActivityEvent).FirstOrDefault
            ' With duplicate keys, only the first match in VmList is updated.
            If ViewModel Is Nothing Then

                'No view model was found, so let's create a new one.
                ViewModel = New ContactActivityEventViewModel(Me,
                                                              True,
                                                              Model)
            Else

                'A view model was found, but let's make sure tghe data is up to date, because it 
                'Could have been read back from the server after this view model was initially mapped.
                ViewModel.ItemModel = Model

            End If

            Await ViewModel.InitialiseDataloadAsync

            Await ViewModel.GetLinkedTablesAsync

        Next

    End Function


    ''' <summary>
    ''' Update the list of ContactActivityEvents in the collection.
    ''' </summary>
    ''' <returns>Success flag and associated message.</returns>
    ''' <remarks></remarks>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddModif_AddModifContainer_AddModifRemove_HardDelete) As Task(Of ServerReplyContext)

        Dim ServerReply = New ServerReplyContext()

        Dim Proxy As New ContactActivityEventProxy(Me.UseMaster)

        ' Which items are sent depends on ObjectStateAction; items without a model are never
        ' sent.
        Dim ModelList = (From x In VmList
                         Where x.ItemModelBase IsNot Nothing AndAlso
                               x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                        Select(Function(ContactActivityEventViewModel) ContactActivityEventViewModel.ItemModel).
                        ToList

        If ModelList.Count > 0 Then

            ServerReply = Await Proxy.UpdateContactActivityEventModelListAsync(ModelList)

            ' A failed save returns before any hooks run and before any change is accepted.
            If ServerReply.Success = False Then Return ServerReply

            ' Only items the save actually added, changed or deleted get the after-update
            ' hook, and the first failing hook ends the whole update.
            For Each Item In VmList.
                Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                  x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                ServerReply = Await Item.AfterUpdateUserCodeAsync

                If ServerReply.Success = False Then Return ServerReply

            Next

            'Notify the parent that auto updates are completed.
            If Me.RootViewModel IsNot Nothing Then

                ' Progress moves on once per save, and only when at least one model was sent.
                Me.RootViewModel.UpdateProgress += 1

            End If

        End If

        ' This runs for every item, even when nothing was sent to the server, and stops at the
        ' first failure, leaving later items unprocessed.
        For Each Item In VmList

            ServerReply = Await Item.AfterUpdateProcessUserCodeAsync

            If ServerReply.Success = False Then

                ' The failing item has its Modified flag cleared before the reply is returned;
                ' the other items keep theirs.
                Item.Modified = False

                Return ServerReply

            End If

        Next

        'Lets remove any ViewModels that have been deleted.
        For Each Model In VmList.
                            Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                              x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                            ToList

            ' Changes are accepted only after every after-update step has succeeded, so an
            ' early return above leaves each item's change state as it was.
            Model.ItemModel.AcceptAllChanges()

            If Model.ItemModel.ObjectState = ObjectStateEnum.Deleted Then

                ' Removing here is allowed because the loop walks a ToList copy of the
                ' selection, not VmList itself; removing while enumerating VmList directly
                ' would throw.
                VmList.Remove(Model)

            End If

        Next

        ' This is the reply from the last step that ran, or a new empty context when VmList is
        ' empty and nothing needed updating.
        Return ServerReply

    End Function


    ''' <summary>
    ''' Flag that lokkups have now been loaded.
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' This collection has no lookup tables, so it always reports them as loaded.
        Return Await Task.FromResult(True)

    End Function


#End Region

End Class
