' Holds subsidy items for a list screen. It fills the list from SubsidyProxy either as full
' SubsidyModel records or as lookup-only LKSubsidyModel records, exposes localised column
' captions, and writes changes back in one multi-stage save. Each item is built as a
' SubsidyViewModel with this collection as its first constructor argument, and
' InitialiseDataloadAsync is then awaited on it. Every later step (filtering, de-duplication by
' Subsidy, saving) reads VmList. UpdateListAsync must run its stages in order, and the first
' failing reply ends the save and is returned.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Immutable
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Tasks

Public Class SubsidyViewModelCollection
  Inherits ListBaseViewModelCollection(Of SubsidyViewModel)

#Region " Constructors "

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, which makes GetItemAsync and GetItemsBySchoolIDAsync
  ''' skip LoadLookupsAsync. Pass False for a top-level screen.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False

    ' Called last, after the root, the parent and the dependency flag have been assigned.
    InitialiseViewModel()
  End Sub

#End Region

#Region " Localisation "

  ''' <summary>
  ''' Every caption property follows the same pattern. UserGetLabelDsc is tried first and supplies
  ''' Result when it returns True. Otherwise the language string keyed by the column name is used,
  ''' with the English text as its fallback.
  ''' </summary>
  Public ReadOnly Property Archive_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Archive", Result) Then
        Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property FromSchoolYear_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("FromSchoolYear", Result) Then
        Result = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property LimitToOne_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("LimitToOne", Result) Then
        Result = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property OfferApplicants_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("OfferApplicants", Result) Then
        Result = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SchoolID_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SchoolID", Result) Then
        Result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Subsidy_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Subsidy", Result) Then
        Result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SubsidyCoversHire_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyCoversHire", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SubsidyCoversOutOfSchoolActivity_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyCoversOutOfSchoolActivity", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SubsidyCoversTuition_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyCoversTuition", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' The fallback text "Subsidy" is the same as the Subsidy column's, so both columns show the same
  ''' caption unless a user label or language string separates them.
  ''' </summary>
  Public ReadOnly Property SubsidyDsc_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyDsc", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SubsidyFullDsc_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyFullDsc", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SubsidyType_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyType", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property SubsidyValue_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SubsidyValue", Result) Then
        Result = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property ToSchoolYear_ColLabel As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("ToSchoolYear", Result) Then
        Result = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
      End If
      Return Result
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Adds exactly one stage when any item is added, modified or deleted, whatever their number:
  ''' three modified items still give +1. Nothing happens without a root view model.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel Is Nothing Then Exit Sub

    'Do we need to increment the update stages indicator?
    If (From X As SubsidyViewModel In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count > 0 Then
      RootViewModel.UpdateStages += 1
    End If

  End Sub

  ''' <summary>
  ''' Hides archived items from the bound view only; they stay in VmList and are still seen by
  ''' UpdateListAsync.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of SubsidyViewModel)
    Return (From X As SubsidyViewModel In VmList Where Not X.Archive)
  End Function

  ''' <summary>
  ''' On a failed server reply, the error context is copied into the result and ReplyObject stays
  ''' unset. On success, the item is built from the lookup model alone, with Nothing passed for the
  ''' full model.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of SubsidyViewModel))
    Dim Result As New ServerObjectReplyContext(Of SubsidyViewModel)
    Using Proxy As New SubsidyProxy(UseMaster, False)

      Dim ServerReply As ServerLKModelReplyContext(Of LKSubsidyModel) = Await Proxy.SubsidyLookupItemAsync(ID)
      If Not ServerReply.Success Then
        Result.SetError(ServerReply.ErrorContext, "")
        Return Result
      End If

      Dim ViewModelItem As New SubsidyViewModel(Me,
                                                         True,
                                                         Nothing,
                                                         New LKSubsidyViewModel With {.LKSubsidyModel = ServerReply.Model},
                                                         False)
      Await ViewModelItem.InitialiseDataloadAsync
      Result.ReplyObject = ViewModelItem
      ' Made the current list item only after its data load has finished.
      Await SetCurrentListItemAsync(ViewModelItem)
    End Using
    Return Result
  End Function


  ''' <summary>
  ''' Returns a new, empty ServerReplyContext on success rather than the server's reply. On success
  ''' the current record is moved to the last item.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()
    Using Proxy As New SubsidyProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKSubsidyModel) = Await Proxy.SubsidyLookupAsync(Predicate)
      ' When ClearList is True, the list has already been emptied by this point. A failure
      ' therefore leaves it empty, and RefreshCollectionList is not reached.
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext
      For Each LookupModel As LKSubsidyModel In ServerReply.ModelList
        Dim LookupViewModel As New SubsidyViewModel(Me,
                                                          True,
                                                          Nothing,
                                                          New LKSubsidyViewModel With {.LKSubsidyModel = LookupModel},
                                                          False)
        Await LookupViewModel.InitialiseDataloadAsync
      Next
    End Using

    RefreshCollectionList(SetCurrentRecordEnum.SetToLast)
    Return New ServerReplyContext
  End Function


  ''' <summary>
  ''' Unlike GetLookupListAsync, this method does not call RefreshCollectionList, so the current
  ''' record is not moved.
  ''' </summary>
  Public Async Function GetLookupBySchoolIDAsync(SchoolID As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()
    Using Proxy As New SubsidyProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKSubsidyModel) = Await Proxy.SubsidyLookupBySchoolIDAsync(SchoolID)
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext
      For Each LookupModel As LKSubsidyModel In ServerReply.ModelList
        ' Only applies when appending. For example, if VmList already holds subsidy A and the
        ' server returns A and B, only B is built. When ClearList is True, the list was just
        ' emptied, so the check is skipped.
        If (Not ClearList) AndAlso (VmList.Any(Function(x) x.Subsidy = LookupModel.Subsidy)) Then Continue For
        Dim LookupViewModel As New SubsidyViewModel(Me,
                                                          True,
                                                          Nothing,
                                                          New LKSubsidyViewModel With {.LKSubsidyModel = LookupModel},
                                                          False)
        Await LookupViewModel.InitialiseDataloadAsync
      Next
    End Using
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' The list is cleared only when the reply succeeds and carries a model. On failure the existing
  ''' items stay untouched, and the server reply is returned either way.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim Proxy As New SubsidyProxy(UseMaster, False)
    Dim ServerReply As ServerModelReplyContext(Of SubsidyModel) = Await Proxy.GetSubsidyModelAsync(ID)
    If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
      VmList.Clear()
      Await New SubsidyViewModel(Me,
                                             True,
                                             ServerReply.Model,
                                             Nothing,
                                             False).InitialiseDataloadAsync

      If Not IsDependancyViewModel Then
        LookupsLoaded = Await LoadLookupsAsync()
      End If

      ' Both the full list and the filtered list are announced, since the archive filter is
      ' derived from VmList.
      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Pages through the server list. Offset 0 clears the list, while any other offset appends. For
  ''' example, Offset 0 with Take 50 replaces the list, then Offset 50 with Take 50 adds the next
  ''' page.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Using Proxy As New SubsidyProxy(UseMaster, False)
      Dim ServerReply As ServerModelListReplyContext(Of SubsidyModel) = Await Proxy.GetSubsidyModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await LoadListAsync(ServerReply, (Offset = 0))
      Return ServerReply.ToServerReplyContext()
    End Using
  End Function
  ''' <summary>
  ''' ClearList defaults to False here, so repeated calls append. No de-duplication happens, unlike
  ''' GetLookupBySchoolIDAsync.
  ''' </summary>
  Public Async Function GetItemsBySchoolIDAsync(SchoolID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SubsidyModel))
    Dim Proxy As New SubsidyProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of SubsidyModel) = Await Proxy.GetSubsidyModelListBySchoolIDAsync(SchoolID)
    Await LoadListAsync(ServerReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return ServerReply
  End Function

  ''' <summary>
  ''' On a failed reply, nothing is cleared, added or announced.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SubsidyModel),
                                                Optional ClearList As Boolean = True) As Task
    If ServerReply.Success Then
      If ClearList Then
        VmList.Clear()
      End If
      For Each Model As SubsidyModel In ServerReply.ModelList
        Await New SubsidyViewModel(Me,
                                               True,
                                               Model,
                                               Nothing,
                                               False).InitialiseDataloadAsync
      Next

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If
  End Function

  ''' <summary>
  ''' Merges by the Subsidy key. An existing item gets its ItemModel replaced; otherwise a new item
  ''' is built. Items in VmList with no match in ItemList are left in place. If several items share
  ''' a key, only the first match is updated.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of SubsidyModel)) As Task
    For Each Model As SubsidyModel In ItemList
      Dim VM As SubsidyViewModel = (From X As SubsidyViewModel In VmList Where X.Subsidy = Model.Subsidy).FirstOrDefault
      If VM Is Nothing Then
        VM = New SubsidyViewModel(Me,
                                              True,
                                              Model,
                                              Nothing,
                                              False)
      Else
        VM.ItemModel = Model
      End If
      Await VM.InitialiseDataloadAsync
      ' Linked tables are fetched after InitialiseDataloadAsync, for every item in ItemList,
      ' whether it was new or existing.
      Await VM.GetLinkedTablesAsync
    Next

  End Function

  ''' <summary>
  ''' Stages run in this order: process-level pre-save on all items, then pre-save on items needing
  ''' update, then the main save, then a lookup refresh, then the sync upserts and deletes, then
  ''' post-save code, then a progress bump, then process-level post-save on all items, and finally
  ''' change acceptance. ObjectStateAction is passed to every IsUpdateRequired check.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.None) As Task(Of ServerReplyContext)
    With Me

      ' Returned unchanged when VmList is empty. Otherwise it holds the last reply received, and
      ' on failure that is the failing one.
      Dim ServerReply As New ServerReplyContext

      'Create primary save proxy
      Dim Proxy As New SubsidyProxy(UseMaster, False)
      Dim ModelList As New List(Of SubsidyModel)
      Dim DeleteList As New List(Of Guid)

      'Pre-save logic on data
      For Each VM In VmList
        ' Runs for every item, not only changed ones. The first failure skips every later stage,
        ' including the save itself.
        ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync()
        If Not ServerReply.Success Then GoTo Finally_Section
      Next

      'Pre-save logic on data
      For Each VM In (From X As SubsidyViewModel In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ServerReply = Await VM.BeforeUpdateUserCodeAsync()
        If Not ServerReply.Success Then GoTo Finally_Section
      Next

      'Save record(s)
      Dim UpdateList As List(Of SubsidyModel) = (From X In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select X.ItemModel).ToList

      ' The save, the lookup refresh, the sync calls, the after-update user code and the progress
      ' increment all run only when at least one item needs updating.
      If UpdateList.Count > 0 Then
        ServerReply = Await Proxy.UpdateSubsidyModelListAsync(UpdateList)
        If Not ServerReply.Success Then GoTo Finally_Section

        If ServerReply.Success Then

          'Now update lookups from server if data was created 
          For Each VM As SubsidyViewModel In (From X As SubsidyViewModel In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.WasAddedOrModified)
            ' Re-reads each added or modified item's lookup record after the save so its lookup
            ' wrapper reflects the server's values. A failed or empty lookup reply is ignored and
            ' does not stop the save.
            Dim SDR As ServerLKModelReplyContext(Of LKSubsidyModel) = Await Proxy.SubsidyLookupItemAsync(VM.Subsidy)
            If SDR.Success Then
              If VM.LKSubsidyViewModel IsNot Nothing AndAlso SDR.Model IsNot Nothing Then
                VM.LKSubsidyViewModel.LKSubsidyModel = SDR.Model
              End If
            End If
          Next
        Else
          GoTo Finally_Section
        End If

        'Now update child data

        'Save child records
        For Each VM As SubsidyViewModel In (From X As SubsidyViewModel In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.IsUpdateRequired(ObjectStateAction))

          ' Only items whose lookup wrapper has ModifyProperties set contribute to the sync lists.
          ' Added or modified items are copied field by field into a fresh SubsidyModel, and
          ' deleted items contribute only their Subsidy key.
          If VM.LKSubsidyViewModel IsNot Nothing AndAlso VM.LKSubsidyViewModel.ModifyProperties Then
            If VM.ItemModel.IsAddedOrModified Then
              'Items added or items being modified
              Dim StockItemCollection As New SubsidyModel
              StockItemCollection.Subsidy = VM.Subsidy
              StockItemCollection.SubsidyDsc = VM.SubsidyDsc
              StockItemCollection.SubsidyFullDsc = VM.SubsidyFullDsc
              StockItemCollection.SchoolID = VM.SchoolID
              StockItemCollection.SubsidyType = VM.SubsidyType
              StockItemCollection.SubsidyValue = VM.SubsidyValue
              StockItemCollection.SubsidyCoversOutOfSchoolActivity = VM.SubsidyCoversOutOfSchoolActivity
              StockItemCollection.SubsidyCoversTuition = VM.SubsidyCoversTuition
              StockItemCollection.SubsidyCoversHire = VM.SubsidyCoversHire
              StockItemCollection.FromSchoolYear = VM.FromSchoolYear
              StockItemCollection.ToSchoolYear = VM.ToSchoolYear
              StockItemCollection.LimitToOne = VM.LimitToOne
              StockItemCollection.OfferApplicants = VM.OfferApplicants
              StockItemCollection.Archive = VM.Archive
              ModelList.Add(StockItemCollection)
            ElseIf VM.ItemModelBase.IsDeleted Then
              'Items deleted
              DeleteList.Add(VM.Subsidy)
            End If
          End If
        Next
        If ModelList.Count > 0 Then
          ' Upserts are sent before deletes. A failure in the upsert call means the deletes are
          ' never sent.
          ServerReply = Await Proxy.UpdateSubsidyListToSyncAsync(True, ModelList)
          If Not ServerReply.Success Then GoTo Finally_Section
        End If
        If DeleteList.Count > 0 Then
          ServerReply = Await Proxy.DeleteSubsidyListToSyncAsync(True, DeleteList)
          If Not ServerReply.Success Then GoTo Finally_Section
        End If

        'Post-save logic on data
        For Each VM In (From X As SubsidyViewModel In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.WasAddedOrModifiedOrDeleted())
          ServerReply = Await VM.AfterUpdateUserCodeAsync()
          If Not ServerReply.Success Then GoTo Finally_Section
        Next

        ' Incremented once per save pass that reached this point, regardless of how many items
        ' were saved.
        If RootViewModel IsNot Nothing Then
          RootViewModel.UpdateProgress += 1
        End If
      End If

      'Post-save logic on data
      For Each Item As SubsidyViewModel In VmList
        ServerReply = Await Item.AfterUpdateProcessUserCodeAsync()

        If Not ServerReply.Success Then
          Item.Modified = False
          GoTo Finally_Section
        End If
      Next

      'Check what the user has done and action accordingly

      For Each Model In (From X In VmList Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
        ' The code removes an item from VmList when its state still reads Deleted after
        ' AcceptAllChanges.
        Model.ItemModel.AcceptAllChanges()
        If Model.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
          VmList.Remove(Model)
        End If
      Next

' Target of every failure jump. Changes are not accepted on that path, so the items keep their
' pending states for a retry.
Finally_Section:

      'Return response
      Return ServerReply

    End With
  End Function

  ''' <summary>
  ''' Loads nothing and always reports True, so LookupsLoaded becomes True wherever it is set from
  ''' this method.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function


  ''' <summary>
  ''' The toolbar is refreshed for every change, including a change to Nothing. Only a non-null item
  ''' takes the root's ViewMode before the base handler runs.
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(Value As SubsidyViewModel) As Task(Of Boolean)
    ToolbarCoordinator.RefreshToolbarOnce()
    If (Not Value Is Nothing) Then
      Value.ViewMode = RootViewModel.ViewMode
    End If
    Return Await MyBase.CurrentListViewModelChangedAsync(Value)
  End Function

End Class
