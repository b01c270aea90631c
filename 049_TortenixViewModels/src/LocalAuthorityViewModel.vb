' Presents one local authority record for editing in a record card. Each bound field (the ID,
' description and number) has a value property, plus label, visibility and tooltip properties that
' ask user-customisation hooks first and then fall back to defaults. Values come from the loaded
' ItemModel when there is one, otherwise from the lighter lookup view model, so a card can show a
' lookup row before the full record arrives. GetItem loads the full record through the local
' authority proxy, GetLookupItem loads only the lookup row, and Save sends changes to the server
' and then mirrors them into a sync copy and the open lookup list through UpdateLKData. The
' setters write straight into ItemModel, so a record must be loaded before any of them runs.
Option Explicit On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LocalAuthorityViewModel
  Inherits RecordCardBaseViewModel(Of LocalAuthorityModel)

#Region " Properties "

  <VSEditor("tblLocalAuthority", "LocalAuthority")> _
  Public Property LocalAuthority As Guid
    Get
      ' The getter falls back in a fixed order: a placeholder in design mode, then the full model,
      ' then the lookup row, then Nothing.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.LocalAuthority
      ElseIf LKLocalAuthorityViewModel IsNot Nothing Then
        Return LKLocalAuthorityViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      ' The old value is captured before ChangePropertyValue overwrites the model field, so
      ' PropertyModified can report what it was. Like every setter here, this line needs ItemModel
      ' to be set.
      Dim oldValue = ItemModel.LocalAuthority
      ' Change notification is raised only when ChangePropertyValue returns True, but
      ' PropertyModified is called whether or not the value changed.
      If ChangePropertyValue(ItemModel.LocalAuthority, value, "LocalAuthority") Then RaisePropertyChanged("LocalAuthority")
      PropertyModified("LocalAuthority", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property LocalAuthority_Label As String
    Get
      Dim ResString As String = ""
      ' UserGetLabelDsc fills ResString by reference when a user label exists. Otherwise the text
      ' resource lookup is used, with "Local Authority" as its default text.
      If Not UserGetLabelDsc("LocalAuthority", ResString) Then ResString = GetTextString("LocalAuthority", "Local Authority")
      Return ResString
    End Get
  End Property
  Public ReadOnly Property LocalAuthority_Visible As Boolean
    Get
      ' User code can force hide or show. Any enum value not handled here falls through to the
      ' final Return False.
      Select Case UserCodeCheckVisibility("LocalAuthority")
        Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.defaultVisibility
          ' Under default visibility the ID field is shown in both view and edit modes, because
          ' both branches return True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property LocalAuthority_ToolTip As String
    Get
      ' A user-defined tooltip wins. An empty one is replaced by a generic prompt.
      Dim ResString = UserDefinedToolTip("LocalAuthority")
      If ResString = "" Then ResString = "Enter LocalAuthority"
      Return ResString
    End Get
  End Property
  <VSEditor("tblLocalAuthority", "LocalAuthorityDsc", MaxLength:=50)> _
    Public Property LocalAuthorityDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LocalAuthorityDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.LocalAuthorityDsc
      ElseIf LKLocalAuthorityViewModel IsNot Nothing Then
        Return LKLocalAuthorityViewModel.GetValue(Of String)("LocalAuthorityDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Writes of Nothing are ignored, so a binding cannot set the field to Nothing; an empty
      ' string still gets through.
      If value Is Nothing Then Return
      Dim oldvalue = ItemModel.LocalAuthorityDsc
      If ChangePropertyValue(ItemModel.LocalAuthorityDsc, value, "LocalAuthorityDsc") Then RaisePropertyChanged("LocalAuthorityDsc")
      PropertyModified("LocalAuthorityDsc", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property LocalAuthorityDsc_Label As String
    Get
      Dim ResString As String = ""
      If Not UserGetLabelDsc("LocalAuthorityDsc", ResString) Then ResString = GetTextString("LocalAuthorityDsc", "Local Authority")
      Return ResString
    End Get
  End Property
  Public ReadOnly Property LocalAuthorityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LocalAuthorityDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.defaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
              ' In View mode an empty description hides the field, and so does Nothing, because VB
              ' treats Nothing = "" as True. In edit mode the field stays visible so it can be
              ' filled in.
              If LocalAuthorityDsc = "" Then Return False
              Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property LocalAuthorityDsc_ToolTip As String
    Get
      Dim ResString = UserDefinedToolTip("LocalAuthorityDsc")
      If ResString = "" Then ResString = "Enter LocalAuthorityDsc"
      Return ResString
    End Get
  End Property
  <VSEditor("tblLocalAuthority", "LocalAuthorityNo", MaxLength:=10)> _
    Public Property LocalAuthorityNo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LocalAuthorityNo Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.LocalAuthorityNo
      ElseIf LKLocalAuthorityViewModel IsNot Nothing Then
        Return LKLocalAuthorityViewModel.GetValue(Of String)("LocalAuthorityNo")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Return
      Dim oldvalue = ItemModel.LocalAuthorityNo
      If ChangePropertyValue(ItemModel.LocalAuthorityNo, value, "LocalAuthorityNo") Then RaisePropertyChanged("LocalAuthorityNo")
      PropertyModified("LocalAuthorityNo", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property LocalAuthorityNo_Label As String
    Get
      Dim ResString As String = ""
      If Not UserGetLabelDsc("LocalAuthorityNo", ResString) Then ResString = GetTextString("LocalAuthorityNo", "Local Authority No")
      Return ResString
    End Get
  End Property
  Public ReadOnly Property LocalAuthorityNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LocalAuthorityNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.defaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Same rule as the description: an empty number is hidden only when viewing.
            If LocalAuthorityNo = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property LocalAuthorityNo_ToolTip As String
    Get
      Dim ResString = UserDefinedToolTip("LocalAuthorityNo")
      If ResString = "" Then ResString = "Enter LocalAuthorityNo"
      Return ResString
    End Get
  End Property

#End Region

#Region " LKViewModel Support "

  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      ' A user-supplied abbreviation takes priority. Failing that, the lookup row's abbreviation
      ' is used, or one derived from DisplayName when no lookup row is loaded.
      Dim ResString = GetAbbrv()
      If ResString = "" Then
        If LKViewModel Is Nothing Then
          ResString = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          ResString = LKViewModel.AbbrvDsc
        End If
      End If
      Return ResString
    End Get
  End Property
  Public ReadOnly Property DisplayName As String
    Get
      ' A custom display name wins. Without one, the lookup row's name is used when it exists;
      ' otherwise the description is used.
      Dim retval = GetDisplayName()
      If retval = "" Then
        If LKViewModel Is Nothing Then
          retval = IIf(LocalAuthorityDsc Is Nothing, "", LocalAuthorityDsc)
          ' An unsaved new record with an empty description gets a placeholder caption instead of
          ' a blank title.
          If retval = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then retval = "Adding New Record"
        Else
          retval = LKViewModel.DisplayName
        End If
      End If
      Return retval
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user width replaces the default of 800; zero or less keeps the default.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule for height, with a default of 320.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 320
    End Get
  End Property

  Dim WithEvents vmLK As Collections.ObjectModel.ObservableCollection(Of ILKLocalAuthorityViewModel)
  ''' <summary>
  ''' This typed accessor over the base LKViewModel is what the property getters fall back to when
  ''' no full model is loaded.
  ''' </summary>
  Public ReadOnly Property LKLocalAuthorityViewModel As LKLocalAuthorityViewModel
    Get
      Return LKViewModel
    End Get
  End Property
#End Region

#Region " Constructor "

  Public Sub New()
  End Sub

  ''' <summary>
  ''' When no separate view model is passed, the parent record card also serves as the parent view
  ''' model.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

#End Region

  Protected Overrides Function SetLookupValues() As Boolean
    ' This record has no lookup values to set, so the call always succeeds.
    Dim retval As Boolean = True
    Return retval
  End Function


  Protected Overrides Sub ClearDependencyLists()

  End Sub

  Protected Overrides Sub LoadLinkedTables()
  End Sub

  Public Overrides Sub SetRecordID(ID As Guid)
    ' Going through the property setter means change notification and modified tracking both fire.
    ' It needs ItemModel to be loaded.
    Me.LocalAuthority = ID
  End Sub

  Public Shared ReadOnly Property LocalAuthorityViewModel_DesignMode As LocalAuthorityViewModel
    Get
      ' Builds a design-time instance with empty model and lookup objects, so designer bindings
      ' have something to resolve.
      Dim retval As New LocalAuthorityViewModel
      retval.ItemModel = New LocalAuthorityModel
      retval.LKViewModel = New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = New LKLocalAuthorityModel}
      Return retval
    End Get
  End Property

#Region " Dependency Child Collections "

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the ID that the parameterless overload reads when it calls the proxy.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, nothing is fetched and an empty reply is returned.
    If UpdateRequired Then
      ' The Or keeps LookupsLoaded True once it has been set; LoadLookups here always returns
      ' True.
      LookupsLoaded = LookupsLoaded Or Await LoadLookups()

      BeforeGetItem()
      Dim LocalAuthorityProxy As New DataProxy.LocalAuthorityProxy
      Dim retval = Await LocalAuthorityProxy.GetLocalAuthorityAsync(ID, False)
      If retval.Success Then
        ' The proxy can report success with no model. That case is turned into a failure carrying
        ' a "not found" message with the requested ID.
        If retval.Model Is Nothing Then
          retval.ResultInformation = ""
          retval.Success = False
          retval.ErrorContext = New ErrorContext(String.Format("LocalAuthority with ID {0} not found", Me.ID), "", "")
          Return retval.ToServerReplyContext
        Else
          ' The model is assigned before LoadLinkedTables and AfterGetItem so both see the new
          ' record. RaisePropertyChanged("") refreshes every binding, and Modified is cleared last
          ' so the load itself does not count as an edit.
          ItemModel = retval.Model
          LoadLinkedTables()
          AfterGetItem()
          RaisePropertyChanged("")
          Modified = False
        End If
      End If
      ' A failed proxy call is passed back unchanged.
      Return retval.ToServerReplyContext
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    ' The lookup row is fetched only once. If it already exists, it is kept and an empty reply is
    ' returned.
    If LKViewModel Is Nothing Then
      ''No lookup item exists
      Using LocalAuthorityProxy As New DataProxy.LocalAuthorityProxy()
        Dim retlist = Await LocalAuthorityProxy.LocalAuthorityLookupItemAsync(ID, False)
        If retlist.Success Then
          ' LKViewModel is replaced only on success, but the proxy reply is returned either way.
          LKViewModel = New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = retlist.Model}
          Await LoadLookups()
        End If
        Return retlist
      End Using
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' If OKToSave fails, nothing else runs, not even the screen-update wrapper.
    Dim retval = OKToSave()
    If retval.Success Then
      StartScreenUpdate("Updating " & DisplayName, 0)
      retval = Await BeforeUpdateUserCode()
      If retval.Success Then
        Dim LocalAuthorityProxy As New Tortenix.DataProxy.LocalAuthorityProxy()
        'Update the main item
        If ItemModel.IsAddedOrModifiedOrDeleted Then
          ' UpdateStages and UpdateProgress drive the progress display. An item with no changes
          ' skips the server call and returns the reply from BeforeUpdateUserCode.
          UpdateStages += 1
          retval = Await LocalAuthorityProxy.UpdateLocalAuthorityAsync(ItemModel, False)
          UpdateProgress += 1
          If retval.Success Then
            ''Update the tables that depend on the LKTable - ONLY when LK model
            ''  To save time.......
            Dim vmLK As LKLocalAuthorityViewModelCollection = Nothing
            ' The console's lookup list is used only when it currently holds local authority
            ' lookups. Otherwise vmLK stays Nothing and UpdateLKData skips the list.
            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKLocalAuthorityViewModelCollection Then _
            vmLK = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
            ' If AfterUpdateUserCode fails, Modified stays set and the model changes are not
            ' accepted, even though the server update already went through.
            retval = Await AfterUpdateUserCode()
            If retval.Success Then
              ''remove modified status from record
              Modified = False
              ''update all records that depend on the LK table
              Await UpdateLKData(LocalAuthorityProxy, vmLK)
              ' The refresh runs after UpdateLKData so the list shows the added, updated or
              ' removed row.
              If vmLK IsNot Nothing Then vmLK.RefreshLookupList()
              RaisePropertyChanged("LKViewModel")
              'Commit the changes in the Item
              ItemModel.AcceptAllChanges()
            End If
          End If
        End If
      End If
      ' This pairs with StartScreenUpdate on every path that got past OKToSave.
      EndScreenUpdate()
    End If
    Return retval
  End Function

  Public Async Overloads Function UpdateLKData(LocalAuthorityProxy As DataProxy.LocalAuthorityProxy, LKLocalAuthorityViewModelCollection As LKLocalAuthorityViewModelCollection) As Task
    ' This relies on the model's added, modified or deleted state still being in place, which is
    ' why Save calls it before AcceptAllChanges.
    If ItemModel.WasAddedOrModified() Then
      ' The sync record is built from the current property values, including the base Archive
      ' flag.
      Dim SendSyncLocalAuthorityModel As New syncLocalAuthorityModel
      With SendSyncLocalAuthorityModel
        .LocalAuthority = LocalAuthority
        .LocalAuthorityDsc = LocalAuthorityDsc
        .LocalAuthorityNo = LocalAuthorityNo
        .Archive = Archive
      End With
      ' The sync update is awaited before the lookup row is fetched again.
      Await LocalAuthorityProxy.UpdateLocalAuthorityToSyncAsync(True, SendSyncLocalAuthorityModel, False)
      Dim sLKLocalAuthorityModel As ServerLKModelReplyContext(Of LKLocalAuthorityModel)
      If LKLocalAuthorityViewModelCollection IsNot Nothing Then
        ' After saving, the lookup row is fetched from the server, and that result is what goes
        ' into the open list.
        sLKLocalAuthorityModel = Await LocalAuthorityProxy.LocalAuthorityLookupItemAsync(LocalAuthority, False)
        If sLKLocalAuthorityModel.Success AndAlso sLKLocalAuthorityModel.Model IsNot Nothing Then
          Dim mLKLocalAuthority As LKLocalAuthorityModel = sLKLocalAuthorityModel.Model
          ' A new record is appended to the list. An existing one has its lookup model replaced in
          ' the entry with the same ID; if no entry matches, the list is left as it is.
          If ItemModel.WasAdded Then
            If LKLocalAuthorityViewModelCollection.vmLK IsNot Nothing Then LKLocalAuthorityViewModelCollection.vmLK.Add(New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = mLKLocalAuthority})
          Else
            Dim LKLocalAuthority = (From lk In LKLocalAuthorityViewModelCollection.vmLK Where CBool(lk.ID = LocalAuthority)).FirstOrDefault()
            If LKLocalAuthority IsNot Nothing Then LKLocalAuthority.LKLocalAuthorityModel = mLKLocalAuthority
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      Dim LKLocalAuthority As LKLocalAuthorityViewModel = Nothing
      Dim LKLocalAuthorityModel As LKLocalAuthorityModel = Nothing
      If LKLocalAuthorityViewModelCollection IsNot Nothing Then
        ' For a delete, the matching entry is removed from the list before the sync delete is
        ' sent.
        LKLocalAuthority = (From lk In LKLocalAuthorityViewModelCollection.vmLK Where CBool(lk.ID = LocalAuthority)).FirstOrDefault()
        LKLocalAuthorityModel = LKLocalAuthority.LKLocalAuthorityModel
        LKLocalAuthorityViewModelCollection.vmLK.Remove(LKLocalAuthority)
      End If
      ' The sync delete runs whether or not a lookup list was supplied.
      Await LocalAuthorityProxy.DeleteLocalAuthorityToSyncAsync(True, LocalAuthority, False)
    End If
  End Function

  ''' <summary>
  ''' This overload only updates or deletes the sync copy and leaves any lookup list untouched.
  ''' </summary>
  Public Overloads Async Function UpdateLKData(LocalAuthorityProxy As DataProxy.LocalAuthorityProxy) As Task
    If ItemModel.WasAddedOrModified Then
      ''get the incoming record
      Dim SendSyncLocalAuthoritModel As New syncLocalAuthorityModel
      With SendSyncLocalAuthoritModel
        .LocalAuthority = LocalAuthority
        .LocalAuthorityDsc = LocalAuthorityDsc
        .LocalAuthorityNo = LocalAuthorityNo
        .Archive = Archive
      End With
      'Use the dataservice to poke the record via the simple model
      Await LocalAuthorityProxy.UpdateLocalAuthorityToSyncAsync(True, SendSyncLocalAuthoritModel, False)
    ElseIf ItemModel.WasDeleted Then
      Await LocalAuthorityProxy.DeleteLocalAuthorityToSyncAsync(True, LocalAuthority, False)
    End If
  End Function


  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' There are no lookups to load, so this marks them loaded and returns a completed True.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
