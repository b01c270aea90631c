' Defines the view model behind a single Query record card. It exposes each field of the query for
' binding, along with a label, a visibility flag and a tooltip for that field. Property getters
' read from the loaded QueryModel and fall back to the lookup view model when no model is loaded.
' GetItem loads the record through QueryProxy, wires in the child predicate collection and raises
' change notification for every property. Save pushes the record, runs user hooks, syncs the
' record and refreshes the lookup cache. The SQL text is fetched lazily, on first read, by a
' separate asynchronous call.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Record card for one query, with a child collection of predicate view models that is created in
''' DefineDependantViewModels and filled in LoadLinkedTables.
''' </summary>
Public Class QueryViewModel
  Inherits RecordCardBaseViewModel(Of QueryModel)

#Region " Record Properties "

  ''' <summary>
  ''' The attribute records the backing table and column, and for text fields a maximum length.
  ''' </summary>
  <VSEditor("tblQuery", "QueryID")>
  Public Property QueryID() As System.Guid
    Get
      ' Design-time previews get fixed placeholder values so bindings show something without a
      ' model or lookup.
      If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A loaded ItemModel takes priority; the lookup view model only answers when no full record
      ' has been read.
      If ItemModel IsNot Nothing Then
        Return ItemModel.QueryID
      ElseIf LKQueryViewModel IsNot Nothing Then
        Return LKQueryViewModel.GetValue(Of System.Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid)
      ' The setter reads ItemModel directly, so it needs a loaded model. PropertyModified runs
      ' even when ChangePropertyValue reports no change.
      Dim previousValue = ItemModel.QueryID
      If ChangePropertyValue(Of System.Guid)(ItemModel.QueryID, value, "QueryID") Then
        RaisePropertyChanged("QueryID")
      End If
      PropertyModified(Of System.Guid)("QueryID", previousValue, True)
    End Set
  End Property

  Public ReadOnly Property QueryID_Label() As String
    Get
      Dim DefaultValue As String = ""
      ' When UserGetLabelDsc reports True, DefaultValue is returned as it stands after that call.
      ' Otherwise the language text for the field key is used, with a built-in fallback.
      Dim Reply = UserGetLabelDsc("QueryID", DefaultValue)
      If Not Reply Then
        Return EnsembleViewModel.GetTextString("QueryID", "Query ID")
      Else
        Return DefaultValue
      End If
    End Get
  End Property

  Public ReadOnly Property QueryID_Visible As Boolean
    Get
      ' OverrideHide and OverrideShow win outright, and any unlisted enum value hides the field.
      ' In ModeBased mode this field is shown in both edit and non-edit states.
      Select Case UserCodeCheckVisibility("QueryID")
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ModeBased
          If ViewMode = TortenixCoreEnums.ViewModeEnum.EditState Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property QueryID_ToolTip() As String
    Get
      Dim retStr = UserDefinedToolTip("QueryID")
      ' Nothing also equals "" under VB string comparison, so a missing user tooltip falls back to
      ' the default text as well.
      If retStr = "" Then
        retStr = "Enter QueryID"
      End If
      Return retStr
    End Get
  End Property

  <VSEditor("tblQuery", "QueryDsc", maxlength:=100)>
  Public Property QueryDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(QueryDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.QueryDsc
      ElseIf LKQueryViewModel IsNot Nothing Then
        Return LKQueryViewModel.GetValue(Of String)("QueryDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored completely, so bindings that push Nothing never clear the
      ' stored description or flag it as modified.
      If value IsNot Nothing Then
        Dim previousValue = ItemModel.QueryDsc
        If ChangePropertyValue(Of String)(ItemModel.QueryDsc, value, "QueryDsc") Then
          RaisePropertyChanged("QueryDsc")
        End If
        PropertyModified(Of String)("QueryDsc", previousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property QueryDsc_Label() As String
    Get
      Dim DefaultValue As String = ""
      Dim Reply = UserGetLabelDsc("QueryDsc", DefaultValue)
      If Not Reply Then
        Return EnsembleViewModel.GetTextString("QueryDsc", "Query")
      Else
        Return DefaultValue
      End If
    End Get
  End Property

  Public ReadOnly Property QueryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("QueryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ModeBased
          If ViewMode = TortenixCoreEnums.ViewModeEnum.EditState Then
            ' In edit state an empty description hides the field. For example, QueryDsc = Nothing
            ' compares equal to "", so the getter returns False.
            If QueryDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property QueryDsc_ToolTip() As String
    Get
      Dim retStr = UserDefinedToolTip("QueryDsc")
      If retStr = "" Then
        retStr = "Enter QueryDsc"
      End If
      Return retStr
    End Get
  End Property

  <VSEditor("tblQuery", "QueryFullDsc", maxlength:=4000)>
  Public Property QueryFullDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(QueryFullDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.QueryFullDsc
      ElseIf LKQueryViewModel IsNot Nothing Then
        Return LKQueryViewModel.GetValue(Of String)("QueryFullDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim previousValue = ItemModel.QueryFullDsc
        If ChangePropertyValue(Of String)(ItemModel.QueryFullDsc, value, "QueryFullDsc") Then
          RaisePropertyChanged("QueryFullDsc")
        End If
        PropertyModified(Of String)("QueryFullDsc", previousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property QueryFullDsc_Label() As String
    Get
      Dim DefaultValue As String = ""
      Dim Reply = UserGetLabelDsc("QueryFullDsc", DefaultValue)
      If Not Reply Then
        Return EnsembleViewModel.GetTextString("QueryFullDsc", "Query Full")
      Else
        Return DefaultValue
      End If
    End Get
  End Property

  Public ReadOnly Property QueryFullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("QueryFullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ModeBased
          If ViewMode = TortenixCoreEnums.ViewModeEnum.EditState Then
            If QueryFullDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property QueryFullDsc_ToolTip() As String
    Get
      Dim retStr = UserDefinedToolTip("QueryFullDsc")
      If retStr = "" Then
        retStr = "Enter QueryFullDsc"
      End If
      Return retStr
    End Get
  End Property

  <VSEditor("tblQuery", "Locked")>
  Public Property Locked() As Boolean
    Get
      ' Nothing converts to False for a Boolean, so design mode shows the box unchecked.
      If Bootstrapper.isDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then
        Return ItemModel.Locked
      ElseIf LKQueryViewModel IsNot Nothing Then
        Return LKQueryViewModel.GetValue(Of Boolean)("Locked")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      Dim previousValue = ItemModel.Locked
      If ChangePropertyValue(Of Boolean)(ItemModel.Locked, value, "Locked") Then
        RaisePropertyChanged("Locked")
      End If
      PropertyModified(Of Boolean)("Locked", previousValue, True)
    End Set
  End Property

  Public ReadOnly Property Locked_Label() As String
    Get
      Dim DefaultValue As String = ""
      Dim Reply = UserGetLabelDsc("Locked", DefaultValue)
      If Not Reply Then
        Return EnsembleViewModel.GetTextString("Locked", "Locked")
      Else
        Return DefaultValue
      End If
    End Get
  End Property

  Public ReadOnly Property Locked_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Locked")
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ModeBased
          If ViewMode = TortenixCoreEnums.ViewModeEnum.EditState Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Locked_ToolTip() As String
    Get
      Dim retStr = UserDefinedToolTip("Locked")
      If retStr = "" Then
        retStr = "Enter Locked"
      End If
      Return retStr
    End Get
  End Property

  ''' <summary>
  ''' QuerySQL is the only field loaded on demand rather than with the record, which is why its
  ''' getter and setter do extra bookkeeping.
  ''' </summary>
  <VSEditor("tblQuery", "QuerySQL", maxlength:=10000)>
  Public Property QuerySQL() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(QuerySQL Value)"
      If ItemModel IsNot Nothing Then
        ' Records in the Added state have nothing stored on the server yet, so only existing
        ' records trigger the lazy read. The Reading flag stops repeated getter calls from
        ' starting overlapping reads while one is in flight.
        If ItemModel.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Added AndAlso ItemModel.QuerySQL_Read = False AndAlso ItemModel.QuerySQL_Reading = False Then
          ' ReadQuerySQL is an Async Sub, so the getter does not wait for it. The current, still
          ' unread value is returned now, and the real text arrives later through a QuerySQL
          ' change notification.
          ReadQuerySQL()
        End If
        Return ItemModel.QuerySQL
      ElseIf LKQueryViewModel IsNot Nothing Then
        Return LKQueryViewModel.GetValue(Of String)("QuerySQL")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim previousValue = ItemModel.QuerySQL
        If ChangePropertyValue(Of String)(ItemModel.QuerySQL, value, "QuerySQL") Then
          RaisePropertyChanged("QuerySQL")
        End If
        ' Marks the SQL text as changed on the model separately from the general property
        ' tracking, since it travels apart from the rest of the record.
        ItemModel.QuerySQL_Modified = True
        PropertyModified(Of String)("QuerySQL", previousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property QuerySQL_Label() As String
    Get
      Dim DefaultValue As String = ""
      Dim Reply = UserGetLabelDsc("QuerySQL", DefaultValue)
      If Not Reply Then
        Return EnsembleViewModel.GetTextString("QuerySQL", "Query SQL")
      Else
        Return DefaultValue
      End If
    End Get
  End Property

  Public ReadOnly Property QuerySQL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("QuerySQL")
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.OverrideShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ModeBased
          If ViewMode = TortenixCoreEnums.ViewModeEnum.EditState Then
            ' In edit state this check also calls the QuerySQL getter, which can start the lazy
            ' read. The field stays hidden until ReadQuerySQL raises QuerySQL_Visible after the
            ' text arrives.
            If QuerySQL = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property QuerySQL_ToolTip() As String
    Get
      Dim retStr = UserDefinedToolTip("QuerySQL")
      If retStr = "" Then
        retStr = "Enter QuerySQL"
      End If
      Return retStr
    End Get
  End Property
#End Region

#Region " Lookup and Display Values "
  Public ReadOnly Property AbbrvDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      ' Uses the user-supplied abbreviation first. If that is empty, it is derived from
      ' DisplayName, or taken from the lookup view model once one is attached.
      Dim retVal = GetAbbrv()
      If retVal = "" Then
        If LKViewModel Is Nothing Then
          retVal = GetAbbreviation(DisplayName)
        Else
          retVal = LKViewModel.AbbrvDsc
        End If
      End If
      Return retVal
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      ' A user-supplied display name wins. Without one, the description is used, or the lookup's
      ' display name when a lookup view model exists. A newly added record with an empty
      ' description shows "Adding New Record".
      Dim retVal = GetDisplayName()
      If retVal = "" Then
        If LKViewModel Is Nothing Then
          retVal = IIf(QueryDsc Is Nothing, "", QueryDsc)
          If retVal = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then retVal = "Adding New Record"
        Else
          retVal = LKViewModel.DisplayName
        End If
      End If
      Return retVal
    End Get
  End Property
#End Region

#Region "QueryPredicateModelCollection"

  ''' <summary>
  ''' Child predicates belonging to this query. The collection is created in
  ''' DefineDependantViewModels and cleared or reloaded with the parent record.
  ''' </summary>
  Public Property QueryPredicateViewModelCollection As QueryPredicateViewModelCollection

  Private m_CurrentQueryPredicateViewModel As QueryPredicateViewModel
  Public Property CurrentQueryPredicateViewModel As QueryPredicateViewModel
    Get
      Return m_CurrentQueryPredicateViewModel
    End Get
    Set(value As QueryPredicateViewModel)
      ' The name passed here is empty and the change is raised explicitly by name, so only one
      ' notification fires for this property.
      If ChangePropertyValue(m_CurrentQueryPredicateViewModel, value, "") Then
        RaisePropertyChanged("CurrentQueryPredicateViewModel")
      End If
    End Set
  End Property

#End Region


  Public ReadOnly Property FormWidth As Integer
    Get
      ' A user value of zero or less falls back to the default. For example, 0 gives a width of
      ' 800.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 380
    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKQueryViewModel)

  ''' <summary>
  ''' Typed access to the base LKViewModel, used by the field getters as the fallback source when no
  ''' ItemModel is loaded.
  ''' </summary>
  Public ReadOnly Property LKQueryViewModel() As LKQueryViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' When no separate view model is passed, the parent record card also serves as the parent view
  ''' model.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If

  End Sub

  ''' <summary>
  ''' Passes this instance as both parent record card and parent view model, making the collection a
  ''' child of the query.
  ''' </summary>
  Public Overrides Sub DefineDependantViewModels()

    'Define QueryPredicateModelCollection
    QueryPredicateViewModelCollection = New QueryPredicateViewModelCollection(Me, ParentContainerViewModel, Me, True) 'make the Child of Query

    'force lookup load after all other populations have taken place
    AddHandler QueryPredicateViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged


  End Sub

  ''' <summary>
  ''' The query has no lookup lists of its own, so this only empties the predicate collection and
  ''' always reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim retVal = True

    QueryPredicateViewModelCollection.ClearCollection()

    Return retVal
  End Function

  Protected Overrides Sub ClearDependencyLists()
    'clear all lists that are dependent on a certain record having been read in
    QueryPredicateViewModelCollection.ClearCollection()
  End Sub

  ''' <summary>
  ''' The null check allows a call before DefineDependantViewModels has created the collection.
  ''' ItemModel must already hold the record read by GetItem.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

    'Load QueryPredicateModelCollection
    If QueryPredicateViewModelCollection IsNot Nothing Then QueryPredicateViewModelCollection.LoadDependantList(ItemModel.QueryPredicateModels)

  End Sub
  ''' <summary>
  ''' The predicate is created on the model first, so it belongs to the record, then wrapped by the
  ''' collection. The card is flagged modified so the new child is treated as an unsaved edit.
  ''' </summary>
  Public Function AddQueryPredicate() As QueryPredicateViewModel
    Dim QueryPredicateModel = ItemModel.AddQueryPredicate()
    Dim vmQueryPredicate = QueryPredicateViewModelCollection.Add(QueryPredicateModel)
    Modified = True
    Return vmQueryPredicate
  End Function

  ''' <summary>
  ''' Goes through the QueryID setter, so change notification and modification tracking run just as
  ''' they do for a user edit.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    QueryID = ID
  End Sub

  ''' <summary>
  ''' In case a DesignTime instance of this class is desired in the future
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property QueryViewModel_DesignMode() As QueryViewModel
    Get
      ' Built with the parameterless constructor, so the parent and container view models stay
      ' unset, and both models are empty instances.
      Dim vmItem = New QueryViewModel
      vmItem.ItemModel = New QueryModel
      Dim vmLK = New LKQueryViewModel
      vmLK.LKQueryModel = New LKQueryModel
      vmItem.LKViewModel = vmLK
      Return vmItem
    End Get
  End Property

  Public Overrides Sub BeforeGetItem()
    ' GetItem calls this after storing its own mask argument, so the mask sent to GetQueryAsync is
    ' replaced with 1 here.
    IncludeDependantsMask = 1
  End Sub

  ReadOnly Property QueryItem_Label As String
    Get
      ' Screen captions that are not record fields, read from the language table with English
      ' fallbacks.
      Return Language.GetLanguageString("QueryItem_Label", "Query Item Detail")
    End Get
  End Property

  ReadOnly Property ItemList_Label As String
    Get
      Return Language.GetLanguageString("ItemList_Label", "List of Items on Form")
    End Get
  End Property

  ReadOnly Property PredicateDesc_Label As String
    Get
      Return Language.GetLanguageString("PredicateDesc_Label", "Predicate Desc :")
    End Get
  End Property

  ReadOnly Property Predicate_Label As String
    Get
      Return Language.GetLanguageString("Predicate_Label", "Predicate :")
    End Get
  End Property


  ''' <summary>
  ''' Read in the Query QuerySQL value (the Varbinary(8000) that stores a serialized string). Since this object can be read for query() processing 
  ''' it is not read from each current record from the database. Instead the use will select the property and it will be read, Subsequent selects
  ''' will find the Quesry table SQLQuery.QuerySQL_Read = True and just return the materialized value
  ''' </summary>
  ''' <remarks></remarks>
  Private Async Sub ReadQuerySQL()
      ' Set before the await so QuerySQL getter calls made while the request is pending do not
      ' start a second read.
      ItemModel.QuerySQL_Reading = True
      Dim QueryProxy = New QueryProxy
      ' The current QueryID is read here, so the record must already be loaded with its ID before
      ' the read starts.
      Dim ServerReplyContext = Await QueryProxy.GetQueryQuerySQLAsync(Me.QueryID, False)
      If ServerReplyContext.Success = True Then
        ' The Read flag is set before the value is assigned, so the later RaisePropertyChanged
        ' re-entering the getter returns the stored text without another fetch.
        ItemModel.QuerySQL_Read = True
        ItemModel.QuerySQL = ServerReplyContext.ReplyObject
        RaisePropertyChanged("QuerySQL")
        RaisePropertyChanged("QuerySQL_Visible")
        ' Called with False, unlike the setter's True, to tell this server load apart from a user
        ' edit.
        PropertyModified(Of String)("QuerySQL", "", False)

      Else
        DisplayErrorMessage("Get Query QuerySQL", ServerReplyContext.ErrorContext, Nothing)
      End If

      ' Cleared on failure as well, so a later getter call can retry the read.
      ItemModel.QuerySQL_Reading = False

  End Sub

  Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' Stores the ID on the instance first, since the parameterless overload reads Me.ID when
    ' calling the proxy.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Me.IncludeDependantsMask = IncludeDependantsMask

    'If not really needing to access the database, return record card exists
    If UpdateRequired() = False Then Return New ServerReplyContext

    LookupsLoaded = Await LoadLookups()

    'hook for any data that needs to be preloaded before the get
    BeforeGetItem()

    Dim QueryProxy As New QueryProxy

    'Call the database version of Get Item
    Dim GetQueryReply = Await QueryProxy.GetQueryAsync(ID, Me.IncludeDependantsMask, False)

    If GetQueryReply.Success Then
      ' A successful call with no model means the ID does not exist. It is turned into a failure
      ' carrying a not-found message, so callers need to check only Success.
      If GetQueryReply.Model Is Nothing Then
        GetQueryReply.ResultInformation = ""
        GetQueryReply.Success = False
        GetQueryReply.ErrorContext = New ErrorContext(String.Format("Query with ID {0} not found", ID), "", "")
        Return GetQueryReply.ToServerReplyContext()
      End If

      'Set the current Item and call the Add, or Modified user codes
      ItemModel = GetQueryReply.Model

      'Load the entites and entity lists into this class
      Me.LoadLinkedTables()

      AfterGetItem()

      'fire PropertyChanged events for all properties so UI displays initial values
      RaisePropertyChanged("")

      ' Reset last, so the freshly loaded record starts out unmodified.
      Modified = False

    End If

    Return GetQueryReply.ToServerReplyContext()
  End Function

  Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    ' The lookup is fetched only once per instance; later calls return an empty reply without
    ' contacting the server.
    If LKViewModel Is Nothing Then
      Using QueryProxy = New QueryProxy
        Dim ModelListReply = Await QueryProxy.QueryLookupItemAsync(Me.ID, False)
        If ModelListReply.Success Then
          LKViewModel = New LKQueryViewModel With {.LKQueryModel = ModelListReply.Model}
          'Set the Values on the record card from the LK Values
          Await LoadLookups()
        End If
        ' The reply is returned whether or not it succeeded; on failure LKViewModel stays Nothing,
        ' so a later call tries again.
        Return ModelListReply
      End Using
    Else
      Return New ServerReplyContext
    End If
  End Function

  Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim Reply = OKToSave()
    ' Returns before StartScreenUpdate, so a refused save needs no matching EndScreenUpdate.
    If Reply.Success = False Then Return Reply

    StartScreenUpdate("Updating " + DisplayName, 0)

    Reply = Await BeforeUpdateUserCode()
    If Reply.Success Then

      Dim QueryProxy = New QueryProxy
      ' When the model is unchanged, no server call is made and the successful reply from
      ' BeforeUpdateUserCode is returned.
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        UpdateStages += 1

        'Update Or Insert the current record in the database
        Reply = Await QueryProxy.UpdateQueryAsync(ItemModel, False)

        UpdateProgress += 1

        If Reply.Success Then
          Dim ConsoleViewModelLKQueryViewModelCollection As LKQueryViewModelCollection = Nothing
          ' The console's collection is refreshed only when it currently holds query lookups.
          ' Otherwise the variable stays Nothing and UpdateLKData skips the cache work.
          If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKQueryViewModelCollection Then
            ConsoleViewModelLKQueryViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
          End If

          Reply = Await AfterUpdateUserCode()

          If Reply.Success Then
            Modified = False

            'Update the LK Cache Entries for this object
            Await UpdateLKData(QueryProxy, ConsoleViewModelLKQueryViewModelCollection)
            If ConsoleViewModelLKQueryViewModelCollection IsNot Nothing Then
              ConsoleViewModelLKQueryViewModelCollection.RefreshLookupList()

              'Update the collections that are owned by the current object and viewmodel
              'Update the Collection Query PredicateViewModels if there are ItemModels in them
              Dim QueryPredicateProxy = New QueryPredicateProxy
              ' Child predicates are synced only on this path, where the console shows query
              ' lookups. Entries without a loaded model are skipped.
              For Each QueryPredicateViewModel In QueryPredicateViewModelCollection.vmFilteredList
                If QueryPredicateViewModel.ItemModel IsNot Nothing Then
                  Await QueryPredicateViewModel.UpdateLKData(QueryPredicateProxy)
                End If
              Next
              QueryPredicateViewModelCollection.RefreshDependantList()
            End If

            'Reset / fire events to update viewmodels on forms
            RaisePropertyChanged("LKViewModel")
            ' Runs after UpdateLKData, which decides between the add, update and delete paths from
            ' the model's Was* state.
            ItemModel.AcceptAllChanges()
          End If
        End If

      End If
    End If

    EndScreenUpdate()

    Return Reply

  End Function

  Public Async Function UpdateLKData(QueryProxy As QueryProxy, LKQueryViewModelCollection As LKQueryViewModelCollection) As Task
    ' Builds the sync record from this view model's getters, so reading QuerySQL here can start
    ' the lazy read when the text has not been fetched yet.
    If ItemModel.WasAddedOrModified Then
      Dim syncQueryModel = New syncQueryModel With {.QueryID = QueryID, .QueryDsc = QueryDsc, .QueryFullDsc = QueryFullDsc, .Locked = Locked, .QuerySQL = QuerySQL, .Archive = Archive}

      Await QueryProxy.UpdateQueryToSyncAsync(True, syncQueryModel, False)

      If LKQueryViewModelCollection IsNot Nothing Then
        'Update the Lookup Entry Model in the Cache using the LKModelListReplyContext
        Dim LKModelListReplyContext = Await QueryProxy.QueryLookupItemAsync(QueryID, False)
        If LKModelListReplyContext.Success AndAlso LKModelListReplyContext.Model IsNot Nothing Then
          Dim LKQueryModel As LKQueryModel = LKModelListReplyContext.Model
          ' An insert adds a new lookup entry to the cache. An update finds the cached entry by
          ' QueryID and swaps in the fresh lookup model, so other views holding that entry see the
          ' new values.
          If ItemModel.WasAdded Then
            'In the case of insert add the lookupmodel into the Cache collection 
            If LKQueryViewModelCollection.vmLK IsNot Nothing Then LKQueryViewModelCollection.vmLK.Add(New LKQueryViewModel With {.LKQueryModel = LKQueryModel})
          Else
            'In the case of update there may be a different instance of the itemmodel and vmLK so 
            'refresh the ItemModel and LKModel instance of the record card view model 
            Dim LKQueryViewModel = LKQueryViewModelCollection.vmLK.Where(Function(lk As LKQueryViewModel) lk.ID = QueryID).FirstOrDefault
            If LKQueryViewModel IsNot Nothing Then LKQueryViewModel.LKQueryModel = LKQueryModel

          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      'Remove the LKViewModel from the LKModelListReplyContext
      Dim LKQueryViewModel As LKQueryViewModel = Nothing
      Dim LKQueryModel As LKQueryModel
      ' The entry is removed from vmLK itself, not only from a filtered view. The delete is then
      ' synced whether or not a cache collection was passed.
      If LKQueryViewModelCollection IsNot Nothing Then
        LKQueryViewModel = LKQueryViewModelCollection.vmLK.Where(Function(lk As LKQueryViewModel) lk.ID = QueryID).FirstOrDefault
        LKQueryModel = LKQueryViewModel.LKQueryModel
        'Remove this item's LKViewModel from the lookup collection viewmodels "LKQueryViewModelCollection.vmLK" (not just the vmFilteredList collection)
        LKQueryViewModelCollection.vmLK.Remove(LKQueryViewModel)
      End If

      'Then update the ItemModel or Delete RowPending flag
      Await QueryProxy.DeleteQueryToSyncAsync(True, QueryID, False)

    Else
      'the item has not been modified so no update is needed
    End If

  End Function

  ''' <summary>
  ''' Same sync as the overload above but without touching any lookup cache. It is used for
  ''' child-style updates where only the sync record matters.
  ''' </summary>
  Public Async Function UpdateLKData(QueryProxy As QueryProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim syncQueryModel = New syncQueryModel With {.QueryID = QueryID, .QueryDsc = QueryDsc, .QueryFullDsc = QueryFullDsc, .Locked = Locked, .QuerySQL = QuerySQL, .Archive = Archive}

      Await QueryProxy.UpdateQueryToSyncAsync(True, syncQueryModel, False)

    ElseIf ItemModel.WasDeleted Then

      Await QueryProxy.DeleteQueryToSyncAsync(True, QueryID, False)

    Else
      'the item has not been modified so no update is needed
    End If

  End Function

  ''' <summary>
  ''' Queries have no lookup lists to load, so this only marks lookups as loaded and returns an
  ''' already completed True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    LookupsLoaded = True

    Return Await Task.FromResult(True)
  End Function

End Class
