' A record-card view model for one issue severity record, covering its key, short description,
' full description and importance byte. Each field comes with label, visibility and tooltip
' companions. Getters read the loaded ItemModel first and fall back to the lookup view model, and
' in design mode they return fixed sample values instead. Setters write into ItemModel through
' ChangePropertyValue and report the old value to PropertyModified. GetItem loads the full model
' through IssueSeverityProxy, and GetLookupItem loads only the lookup model. Save runs OKToSave,
' the user hooks and the proxy update, then UpdateLKData pushes a sync copy and keeps the
' console's lookup collection in step before AcceptAllChanges is called.
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels


' ******************************************************************************************************************************************************
' *** IssueSeverityViewModel ViewModel Class
' ******************************************************************************************************************************************************
Public Class IssueSeverityViewModel
  Inherits RecordCardBaseViewModel(Of IssueSeverityModel)

#Region " IssueSeverity Properties "

  ''' <summary>
  ''' Record key. The getter prefers ItemModel and otherwise reads the lookup's "ID" value. The
  ''' setter reads ItemModel without a null check, so a model must be loaded or created before
  ''' assigning, and SetRecordID depends on this.
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverity")>
  Public Property IssueSeverity As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverity
        If LKIssueSeverityViewModel IsNot Nothing Then Return LKIssueSeverityViewModel.GetValue(Of Guid)("ID")
        ' Returning Nothing from a Guid property yields the structure's default value.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' The prior value is captured before ChangePropertyValue overwrites the field.
      ' PropertyModified receives it even when ChangePropertyValue reports no change.
      Dim OldValue As Guid = ItemModel.IssueSeverity
      If ChangePropertyValue(Of Guid)(ItemModel.IssueSeverity, value, "IssueSeverity") Then RaisePropertyChanged("IssueSeverity")
      PropertyModified(Of Guid)("IssueSeverity", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property IssueSeverity_Label As String
    Get
      Dim Label As String = ""
      ' A user-defined label wins; UserGetLabelDsc fills Label by reference. Otherwise the text
      ' resource keyed by the property name is used, with the English default text.
      If Not UserGetLabelDsc("IssueSeverity", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverity", "Issue Severity")
      Return Label
    End Get
  End Property
  Public ReadOnly Property IssueSeverity_Visible As Boolean
    Get
      ' Hidden maps to False and Visible to True. Check is decided per view mode, and here it
      ' resolves to True in every mode. Any other value hides the field.
      Select Case UserCodeCheckVisibility("IssueSeverity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Select Case Me.ViewMode
            Case = TortenixCoreEnums.ViewModeEnum.List
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property IssueSeverity_ToolTip() As String
    Get
      ' A user-defined tooltip wins. An empty result falls back to the fixed "Enter ..." text.
      Dim ToolTip As String = UserDefinedToolTip("IssueSeverity")
      If ToolTip = "" Then ToolTip = "Enter IssueSeverity"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Bound to column IssueSeverityDsc of tblIssueSeverity, with a MaxLength of 50 declared on the
  ''' attribute.
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
  Public Property IssueSeverityDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(IssueSeverityDsc Value)"
      Else
        If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverityDsc
        If LKIssueSeverityViewModel IsNot Nothing Then Return LKIssueSeverityViewModel.GetValue(Of String)("IssueSeverityDsc")
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing leaves the stored value and the modification state unchanged. An empty
      ' string still passes through and is stored.
      If value Is Nothing Then Return
      Dim OldValue As String = ItemModel.IssueSeverityDsc
      If ChangePropertyValue(Of String)(ItemModel.IssueSeverityDsc, value, "IssueSeverityDsc") Then RaisePropertyChanged("IssueSeverityDsc")
      PropertyModified(Of String)("IssueSeverityDsc", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property IssueSeverityDsc_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("IssueSeverityDsc", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverityDsc", "Issue Severity")
      Return Label
    End Get
  End Property
  Public ReadOnly Property IssueSeverityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueSeverityDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Select Case Me.ViewMode
            Case = TortenixCoreEnums.ViewModeEnum.List
              ' In list view a Check result hides the field when the description is empty. VB
              ' string equality treats Nothing as equal to "", so a missing value is hidden too.
              If IssueSeverityDsc = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property IssueSeverityDsc_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("IssueSeverityDsc")
      If ToolTip = "" Then ToolTip = "Enter IssueSeverityDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as IssueSeverityDsc, with a declared MaxLength of 1000.
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverityFullDsc", MaxLength:=1000)>
  Public Property IssueSeverityFullDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(IssueSeverityFullDsc Value)"
      Else
        If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverityFullDsc
        If LKIssueSeverityViewModel IsNot Nothing Then Return LKIssueSeverityViewModel.GetValue(Of String)("IssueSeverityFullDsc")
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value Is Nothing Then Return
      Dim OldValue As String = ItemModel.IssueSeverityFullDsc
      If ChangePropertyValue(Of String)(ItemModel.IssueSeverityFullDsc, value, "IssueSeverityFullDsc") Then RaisePropertyChanged("IssueSeverityFullDsc")
      PropertyModified(Of String)("IssueSeverityFullDsc", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property IssueSeverityFullDsc_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("IssueSeverityFullDsc", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverityFullDsc", "Issue Severity Full")
      Return Label
    End Get
  End Property
  Public ReadOnly Property IssueSeverityFullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueSeverityFullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Select Case Me.ViewMode
            Case = TortenixCoreEnums.ViewModeEnum.List
              ' As with the short description, an empty or Nothing value hides this field in list
              ' view.
              If IssueSeverityFullDsc = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property IssueSeverityFullDsc_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("IssueSeverityFullDsc")
      If ToolTip = "" Then ToolTip = "Enter IssueSeverityFullDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Importance is a Byte, so values range from 0 to 255. In design mode the getter returns 1.
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverityImportance")>
  Public Property IssueSeverityImportance As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then Return ItemModel.IssueSeverityImportance
        If LKIssueSeverityViewModel IsNot Nothing Then Return LKIssueSeverityViewModel.GetValue(Of Byte)("IssueSeverityImportance")
        ' Returning Nothing from a Byte property yields 0.
        Return Nothing
      End If
    End Get
    Set(value As Byte)
      Dim OldValue As Byte = ItemModel.IssueSeverityImportance
      If ChangePropertyValue(Of Byte)(ItemModel.IssueSeverityImportance, value, "IssueSeverityImportance") Then RaisePropertyChanged("IssueSeverityImportance")
      PropertyModified(Of Byte)("IssueSeverityImportance", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property IssueSeverityImportance_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("IssueSeverityImportance", Label) Then Label = EnsembleViewModel.GetTextString("IssueSeverityImportance", "Issue Severity Importance")
      Return Label
    End Get
  End Property
  Public ReadOnly Property IssueSeverityImportance_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueSeverityImportance")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Select Case Me.ViewMode
            Case = TortenixCoreEnums.ViewModeEnum.List
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property IssueSeverityImportance_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("IssueSeverityImportance")
      If ToolTip = "" Then ToolTip = "Enter IssueSeverityImportance"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Resolution order is the user GetAbbrv override, then the loaded lookup's abbreviation, then an
  ''' abbreviation derived from DisplayName. DisplayName is used only when no lookup is loaded.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"
      Dim sResult As String = GetAbbrv()
      If sResult = "" Then
        If LKViewModel Is Nothing Then
          sResult = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          sResult = LKViewModel.AbbrvDsc
        End If
      End If
      Return sResult
    End Get
  End Property
  ''' <summary>
  ''' Resolution order is the GetDisplayName override, then the lookup's DisplayName if a lookup is
  ''' loaded, then the short description. For example, an added record with an empty description
  ''' shows "Adding New Record", while an unchanged record with an empty description yields "". Save
  ''' uses this text in its progress caption.
  ''' </summary>
  Public ReadOnly Property DisplayName As String
    Get
      Dim sResult As String = GetDisplayName()
      If sResult = "" Then
        If LKViewModel Is Nothing Then
          sResult = CoreFunctions.IIf(Of String)(IssueSeverityDsc Is Nothing, "", IssueSeverityDsc)
          If sResult = "" Then
            If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then sResult = "Adding New Record"
          End If
        Else
          sResult = LKViewModel.DisplayName
        End If
      End If
      Return sResult
    End Get
  End Property

  ''' <summary>
  ''' Any positive user-defined width overrides the default of 800. Zero or a negative value falls
  ''' back to the default.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      ' The same rule applies to height, with a default of 350.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 350
    End Get
  End Property

#End Region

#Region " LookupList Properties "

  Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKIssueSeverityViewModel)

  ''' <summary>
  ''' A typed view over the base LKViewModel. The field getters use it as their fallback when
  ''' ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKIssueSeverityViewModel As LKIssueSeverityViewModel
    Get
      Return LKViewModel
    End Get
  End Property

#End Region

#Region " Constructors "

  Public Sub New()
    MyBase.New
  End Sub
  ''' <summary>
  ''' When no explicit ViewModel is given, the parent view model defaults to the parent record card.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel
  End Sub

#End Region

#Region " Set Lookup Values "

  ''' <summary>
  ''' This record has no lookups to set, so the method always reports success. The dependency-list
  ''' and linked-table overrides below are likewise empty.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim Success As Boolean = True
    Return Success
  End Function

#End Region

#Region " ClearDependencyLists "

  Protected Overrides Sub ClearDependencyLists()
  End Sub

#End Region

#Region " LoadLinkedTables "

  Protected Overrides Sub LoadLinkedTables()
  End Sub

#End Region

#Region " SetRecordID "

  ''' <summary>
  ''' Goes through the IssueSeverity setter, so ItemModel must exist and the key change is recorded
  ''' through PropertyModified.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    IssueSeverity = ID
  End Sub

#End Region

  ''' <summary>
  ''' Builds an instance with empty item and lookup models so that a designer binding has non-null
  ''' objects. The field getters still return their design-mode sample values.
  ''' </summary>
  Public Shared ReadOnly Property IssueSeverityViewModel_DesignMode() As IssueSeverityViewModel
    Get
      Dim vm As New IssueSeverityViewModel
      vm.ItemModel = New IssueSeverityModel
      vm.LKViewModel = New LKIssueSeverityViewModel With {.LKIssueSeverityModel = New LKIssueSeverityModel}
      Return vm
    End Get
  End Property

#Region " GetItem "

  ''' <summary>
  ''' Stores the ID first because the other overload fetches by Me.ID.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired is False, an empty reply is returned and no server call is made.
    If Not UpdateRequired() Then Return New ServerReplyContext
    ' Lookups are loaded before the BeforeGetItem hook runs.
    LookupsLoaded = Await LoadLookups()
    BeforeGetItem()
    Dim Proxy As New IssueSeverityProxy
    Dim Reply As ServerModelReplyContext(Of IssueSeverityModel) = Await Proxy.GetIssueSeverityAsync(ID, False)
    If Reply.Success Then
      ' A successful reply without a model is turned into a failure with a not-found message, and
      ' the current ItemModel stays as it was.
      If Reply.Model Is Nothing Then
        Reply.ResultInformation = ""
        Reply.Success = False
        Reply.ErrorContext = New ErrorContext(String.Format("IssueSeverity with ID {0} not found", ID), "", "")
        Return Reply.ToServerReplyContext()
      End If
      ItemModel = Reply.Model
      LoadLinkedTables()
      AfterGetItem()
      ' An empty property name tells bindings that every property changed, so all labels,
      ' visibility flags and values refresh together.
      RaisePropertyChanged("")
      ' Cleared last so that loading the record is not counted as a user edit.
      Modified = False
    End If
    Return Reply.ToServerReplyContext()
  End Function

#End Region

#Region " GetLookupItem "

  ''' <summary>
  ''' Fetches only when no lookup model is loaded yet, and returns the proxy's reply. The proxy is
  ''' disposed by the Using block. When a lookup already exists, a new empty reply is returned.
  ''' </summary>
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    If LKViewModel Is Nothing Then
      Using Proxy As New IssueSeverityProxy
        Dim Reply As ServerLKModelReplyContext(Of LKIssueSeverityModel) = Await Proxy.IssueSeverityLookupItemAsync(ID, False)
        If Reply.Success Then
          LKViewModel = New LKIssueSeverityViewModel With {.LKIssueSeverityModel = Reply.Model}
          Await LoadLookups()
        End If
        Return Reply
      End Using
    End If
    Return New ServerReplyContext
  End Function

#End Region

#Region " Save "

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each stage runs only if the previous one succeeded, and Result carries the first failure
    ' back to the caller.
    Dim Result As ServerReplyContext = OKToSave()
    If Result.Success Then
      StartScreenUpdate("Updating " & DisplayName, 0)
      Result = Await BeforeUpdateUserCode()
      If Result.Success Then
        Dim Proxy As New IssueSeverityProxy
        ' When the model has no added, modified or deleted state, no server update happens and the
        ' BeforeUpdateUserCode result is returned.
        If ItemModel.IsAddedOrModifiedOrDeleted() Then
          ' UpdateStages and UpdateProgress drive the screen-update progress started above.
          UpdateStages += 1
          Result = Await Proxy.UpdateIssueSeverityAsync(ItemModel, False)
          UpdateProgress += 1
          If Result.Success Then
            Dim LKCollection As LKIssueSeverityViewModelCollection = Nothing
            ' The console's lookup collection is used only when it holds issue severity lookups.
            ' Otherwise LKCollection stays Nothing and UpdateLKData just sends the sync update.
            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKIssueSeverityViewModelCollection Then LKCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKIssueSeverityViewModelCollection)
            Result = Await AfterUpdateUserCode()
            If Result.Success Then
              Modified = False
              ' UpdateLKData branches on the model's Was* states, and it is called before
              ' ItemModel.AcceptAllChanges below.
              Await UpdateLKData(Proxy, LKCollection)
              If LKCollection IsNot Nothing Then LKCollection.RefreshLookupList()
              RaisePropertyChanged("LKViewModel")
              ItemModel.AcceptAllChanges()
            End If
          End If
        End If
      End If
      ' Reached whenever OKToSave succeeded, so the screen update is closed even if a later stage
      ' failed.
      EndScreenUpdate()
    End If
    Return Result
  End Function

#End Region

#Region " UpdateLKData "

  Public Async Function UpdateLKData(IssueSeverityProxy As IssueSeverityProxy, LKIssueSeverityViewModelCollection As LKIssueSeverityViewModelCollection) As Task
    If ItemModel.WasAddedOrModified() Then
      ' The sync copy is built from the view model properties, including Archive, rather than by
      ' passing ItemModel itself.
      Dim SyncModel As New syncIssueSeverityModel With {.IssueSeverity = IssueSeverity, .IssueSeverityDsc = IssueSeverityDsc, .IssueSeverityFullDsc = IssueSeverityFullDsc, .IssueSeverityImportance = IssueSeverityImportance, .Archive = Archive}
      Await IssueSeverityProxy.UpdateIssueSeverityToSyncAsync(True, SyncModel, False)
      If LKIssueSeverityViewModelCollection IsNot Nothing Then
        ' Re-reads the lookup row by key so that the collection gets the server's form of the
        ' record.
        Dim Reply As ServerLKModelReplyContext(Of LKIssueSeverityModel) = Await IssueSeverityProxy.IssueSeverityLookupItemAsync(IssueSeverity, False)
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then
          Dim LKModel As LKIssueSeverityModel = Reply.Model
          ' An added record is appended when the collection's list exists. A modified record
          ' replaces the model of the entry with the same ID, and if no entry matches, the list is
          ' left unchanged.
          If ItemModel.WasAdded() Then
            If LKIssueSeverityViewModelCollection.vmLK IsNot Nothing Then LKIssueSeverityViewModelCollection.vmLK.Add(New LKIssueSeverityViewModel With {.LKIssueSeverityModel = LKModel})
          Else
            Dim LKItem As LKIssueSeverityViewModel = LKIssueSeverityViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueSeverity).FirstOrDefault()
            If LKItem IsNot Nothing Then LKItem.LKIssueSeverityModel = LKModel
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted() Then
      ' For a delete, the local lookup entry is removed first and then the delete is sent to the
      ' sync store.
      Dim LKItem As LKIssueSeverityViewModel = Nothing
      If LKIssueSeverityViewModelCollection IsNot Nothing Then
        LKItem = LKIssueSeverityViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueSeverity).FirstOrDefault()
        Dim LKModel As LKIssueSeverityModel = LKItem.LKIssueSeverityModel
        LKIssueSeverityViewModelCollection.vmLK.Remove(LKItem)
      End If
      Await IssueSeverityProxy.DeleteIssueSeverityToSyncAsync(True, IssueSeverity, False)
    End If
  End Function

  ''' <summary>
  ''' An overload for callers without a lookup collection; it only sends the sync update or delete.
  ''' </summary>
  Public Async Function UpdateLKData(IssueSeverityProxy As IssueSeverityProxy) As Task
    If ItemModel.WasAddedOrModified() Then
      Dim SyncModel As New syncIssueSeverityModel With {.IssueSeverity = IssueSeverity, .IssueSeverityDsc = IssueSeverityDsc, .IssueSeverityFullDsc = IssueSeverityFullDsc, .IssueSeverityImportance = IssueSeverityImportance, .Archive = Archive}
      Await IssueSeverityProxy.UpdateIssueSeverityToSyncAsync(True, SyncModel, False)
    ElseIf ItemModel.WasDeleted() Then
      Await IssueSeverityProxy.DeleteIssueSeverityToSyncAsync(True, IssueSeverity, False)
    End If
  End Function

#End Region

#Region " LoadLookups "

  ''' <summary>
  ''' There are no lookups to fetch, so the method marks them loaded and returns an already
  ''' completed True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    LookupsLoaded = True
    Return Await Task.FromResult(Of Boolean)(True)
  End Function

#End Region

End Class
