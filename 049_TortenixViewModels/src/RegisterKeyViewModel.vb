' Exposes one RegisterKey record to the UI as bindable properties. Each field reads from ItemModel
' when a full record is loaded and otherwise from the LKRegisterKeyViewModel lookup row. Each
' field also has Label, Visible and ToolTip companions, which first ask the base class's user-code
' hooks and fall back to built-in defaults. GetItem loads the full record through
' RegisterKeyProxy, while GetLookupItem fetches only the lookup row. Save validates, runs the
' before and after user code, sends the update, then calls UpdateLKData to push a sync record and
' patch the cached lookup collection. Setters write straight into ItemModel, so a record must be
' loaded or assigned before any field is set.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Linq

''' <summary>
''' ItemModel, LKViewModel, ViewMode, Modified, Archive, ID and the User* hooks are not declared in
''' this class; they come from the RecordCardBaseViewModel base, with ItemModel typed as
''' RegisterKeyModel.
''' </summary>
Public Class RegisterKeyViewModel
  Inherits RecordCardBaseViewModel(Of RegisterKeyModel)


#Region " Properties "

  ''' <summary>
  ''' Every field getter checks its sources in the same order: design mode first, then the loaded
  ''' ItemModel, then the lookup view model. If ItemModel and the lookup are both Nothing, the
  ''' getter returns the type's default value, which is an empty Guid here, Nothing for strings and
  ''' False for Booleans.
  ''' </summary>
  <VSEditor("tblRegisterKey", "RegisterKey")>
  Public Property RegisterKey As Guid
    Get
      ' In design mode the getter returns a fixed placeholder without touching ItemModel or the
      ' lookup.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.RegisterKey
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        ' When only the lookup row is loaded, RegisterKey is read from the lookup's "ID" column
        ' rather than a column named RegisterKey.
        Return Me.LKRegisterKeyViewModel.GetValue(Of Guid)("ID")
      End If
    End Get
    Set(value As Guid)
      ' The setter dereferences ItemModel with no null check, so ItemModel must be set first. The
      ' old value is captured before ChangePropertyValue so that PropertyModified receives the
      ' prior value. RaisePropertyChanged fires only when ChangePropertyValue reports a change,
      ' but PropertyModified is called on every assignment, even when the value is the same.
      Dim oldValue = ItemModel.RegisterKey
      If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") Then RaisePropertyChanged("RegisterKey")
      PropertyModified("RegisterKey", oldValue, True)
    End Set
  End Property
        
  Public ReadOnly Property RegisterKey_Label As String
      Get
          Dim rtn As String = ""
          ' UserGetLabelDsc gets the first say and fills rtn through its argument. Only when it
          ' returns False is the text looked up under the key "RegisterKey", with "Register Key"
          ' as the default.
          If Not UserGetLabelDsc("RegisterKey", rtn) Then
              rtn = EnsembleViewModel.GetTextString("RegisterKey", "Register Key")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property RegisterKey_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("RegisterKey")
          ' ForceHide and ForceView from user code always win. In the Default case both branches
          ' return True, so the key is visible in every view mode. Any other enum value hides it.
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property RegisterKey_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("RegisterKey")
          ' In VB string comparison Nothing equals "", so the generic "Enter RegisterKey" text is
          ' used whether the hook returns Nothing or an empty string.
          If rtn = "" Then rtn = "Enter RegisterKey"
          Return rtn
      End Get
  End Property

  <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
  Public Property RegisterKeyDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(RegisterKeyDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.RegisterKeyDsc
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        Return Me.LKRegisterKeyViewModel.GetValue(Of String)("RegisterKeyDsc")
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: the stored description is left as it is, no change
      ' notification is raised and PropertyModified is not called.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.RegisterKeyDsc
        If ChangePropertyValue(ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") Then RaisePropertyChanged("RegisterKeyDsc")
        PropertyModified("RegisterKeyDsc", oldValue, True)
      End If
    End Set
  End Property
        
  Public ReadOnly Property RegisterKeyDsc_Label As String
      Get
          Dim rtn As String = ""
          If Not UserGetLabelDsc("RegisterKeyDsc", rtn) Then
              rtn = EnsembleViewModel.GetTextString("RegisterKeyDsc", "Register Key")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("RegisterKeyDsc")
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              ' Empty values are hidden only in the full data-grid view. For example, with
              ' ViewMode FullDataGridView and RegisterKeyDsc "" (or Nothing, which compares equal
              ' to "") this returns False. A non-empty description returns True, and any other
              ' view mode falls through to the Return True below.
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      If RegisterKeyDsc = "" Then
                          Return False
                      Else
                          Return True
                      End If
                End If
                Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property RegisterKeyDsc_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("RegisterKeyDsc")
          If rtn = "" Then rtn = "Enter RegisterKeyDsc"
          Return rtn
      End Get
  End Property

  <VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
  Public Property RegisterKeyChar As String
    Get
      If Bootstrapper.isDesignMode Then Return "(RegisterKeyChar Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.RegisterKeyChar
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        Return Me.LKRegisterKeyViewModel.GetValue(Of String)("RegisterKeyChar")
      End If
    End Get
    Set(value As String)
      ' Same rule as RegisterKeyDsc: a Nothing value is dropped without any notification, and
      ' other values go through change tracking.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.RegisterKeyChar
        If ChangePropertyValue(ItemModel.RegisterKeyChar, value, "RegisterKeyChar") Then RaisePropertyChanged("RegisterKeyChar")
        PropertyModified("RegisterKeyChar", oldValue, True)
      End If
    End Set
  End Property
        
  Public ReadOnly Property RegisterKeyChar_Label As String
      Get
          Dim rtn As String = ""
          If Not UserGetLabelDsc("RegisterKeyChar", rtn) Then
              rtn = EnsembleViewModel.GetTextString("RegisterKeyChar", "Register Key Char")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property RegisterKeyChar_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("RegisterKeyChar")
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              ' As with RegisterKeyDsc, an empty character value hides the field only in
              ' FullDataGridView.
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      If RegisterKeyChar = "" Then
                          Return False
                      Else
                          Return True
                      End If
                End If
                Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property RegisterKeyChar_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("RegisterKeyChar")
          If rtn = "" Then rtn = "Enter RegisterKeyChar"
          Return rtn
      End Get
  End Property

  <VSEditor("tblRegisterKey", "Present")>
  Public Property Present As Boolean
    Get
      ' Present is a Boolean, so the setter below has no Nothing guard and every assignment
      ' reaches ChangePropertyValue and PropertyModified.
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then
        Return ItemModel.Present
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        Return Me.LKRegisterKeyViewModel.GetValue(Of Boolean)("Present")
      End If
    End Get
    Set(value As Boolean)
      
      Dim oldValue = ItemModel.Present
        If ChangePropertyValue(ItemModel.Present, value, "Present") Then RaisePropertyChanged("Present")
        PropertyModified("Present", oldValue, True)
    End Set
  End Property
        
  Public ReadOnly Property Present_Label As String
      Get
          Dim rtn As String = ""
          If Not UserGetLabelDsc("Present", rtn) Then
              rtn = EnsembleViewModel.GetTextString("Present", "Present")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property Present_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("Present")
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              ' Default visibility is True in both view modes, so only user code can hide this
              ' field.
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property Present_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("Present")
          If rtn = "" Then rtn = "Enter Present"
          Return rtn
      End Get
  End Property

  <VSEditor("tblRegisterKey", "Chargeable")>
  Public Property Chargeable As Boolean
    Get
      ' Design mode shows False. Outside design mode the value comes from ItemModel or, failing
      ' that, from the lookup's "Chargeable" column.
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then
        Return ItemModel.Chargeable
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        Return Me.LKRegisterKeyViewModel.GetValue(Of Boolean)("Chargeable")
      End If
    End Get
    Set(value As Boolean)
      
      Dim oldValue = ItemModel.Chargeable
        If ChangePropertyValue(ItemModel.Chargeable, value, "Chargeable") Then RaisePropertyChanged("Chargeable")
        PropertyModified("Chargeable", oldValue, True)
    End Set
  End Property
        
  Public ReadOnly Property Chargeable_Label As String
      Get
          Dim rtn As String = ""
          If Not UserGetLabelDsc("Chargeable", rtn) Then
              rtn = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property Chargeable_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("Chargeable")
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      Return True
                  Else
                      Return True
                  End If
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property Chargeable_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("Chargeable")
          If rtn = "" Then rtn = "Enter Chargeable"
          Return rtn
      End Get
  End Property

  <VSEditor("tblRegisterKey", "Colour", MaxLength:=20)>
  Public Property Colour As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Colour Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.Colour
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        Return Me.LKRegisterKeyViewModel.GetValue(Of String)("Colour")
      End If
    End Get
    Set(value As String)
      ' A Nothing colour is ignored in the same way as the other string fields.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.Colour
        If ChangePropertyValue(ItemModel.Colour, value, "Colour") Then RaisePropertyChanged("Colour")
        PropertyModified("Colour", oldValue, True)
      End If
    End Set
  End Property
        
  Public ReadOnly Property Colour_Label As String
      Get
          Dim rtn As String = ""
          If Not UserGetLabelDsc("Colour", rtn) Then
              rtn = EnsembleViewModel.GetTextString("Colour", "Colour")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property Colour_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("Colour")
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              ' An empty Colour hides its column only in the full data-grid view; other modes
              ' always show it.
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      If Colour = "" Then
                          Return False
                      Else
                          Return True
                      End If
                End If
                Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property Colour_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("Colour")
          If rtn = "" Then rtn = "Enter Colour"
          Return rtn
      End Get
  End Property

  <VSEditor("tblRegisterKey", "ColourHex", MaxLength:=7)>
  Public Property ColourHex As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ColourHex Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ColourHex
      ElseIf Me.LKRegisterKeyViewModel IsNot Nothing Then
        Return Me.LKRegisterKeyViewModel.GetValue(Of String)("ColourHex")
      End If
    End Get
    Set(value As String)
      ' A Nothing hex value is ignored, so the previous ColourHex stays in place.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.ColourHex
        If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") Then RaisePropertyChanged("ColourHex")
        PropertyModified("ColourHex", oldValue, True)
      End If
    End Set
  End Property
        
  Public ReadOnly Property ColourHex_Label As String
      Get
          Dim rtn As String = ""
          If Not UserGetLabelDsc("ColourHex", rtn) Then
              rtn = EnsembleViewModel.GetTextString("ColourHex", "Colour Hex")
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property ColourHex_Visible As Boolean
      Get
          Dim rtn As TortenixCoreEnums.CheckVisibilityEnum
          rtn = UserCodeCheckVisibility("ColourHex")
          Select Case rtn
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                  Return False
              Case TortenixCoreEnums.CheckVisibilityEnum.ForceView
                  Return True
              Case TortenixCoreEnums.CheckVisibilityEnum.Default
                  ' An empty ColourHex hides the field only in FullDataGridView.
                  If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FullDataGridView Then
                      If ColourHex = "" Then
                          Return False
                      Else
                          Return True
                      End If
                End If
                Return True
              Case Else
                  Return False
          End Select
      End Get
  End Property
  
  Public ReadOnly Property ColourHex_ToolTip() As String
      Get
          Dim rtn As String

          rtn = UserDefinedToolTip("ColourHex")
          If rtn = "" Then rtn = "Enter ColourHex"
          Return rtn
      End Get
  End Property
  
  Public ReadOnly Property AbbrvDsc As String
      Get
          If Bootstrapper.isDesignMode Then Return "AB"
          ' The user hook GetAbbrv is tried first. Without a lookup, the fallback is built from
          ' DisplayName. So when no hook answers, the abbreviation derives from RegisterKeyDsc, or
          ' from "Adding New Record" for an unsaved new record.
          Dim rtn As String = GetAbbrv()
          If rtn = "" Then
              ' The Lookup Model may be provided just by the descendant model
              ' or by an ancestor model further up the chain
              ' In the latter case the descendant will just return Nothing as it doesn't know the lookup type being used
              ' GetAbbreviation provides a default abbreviation in this case
              If LKViewModel Is Nothing Then
            rtn = CoreFunctions.GetAbbreviation(Me.DisplayName)
          Else
            rtn = LKViewModel.AbbrvDsc
          End If
          End If
          Return rtn
      End Get
  End Property
  
  ''' <summary>
  ''' Overloads hides the base DisplayName by signature, so code holding this object as a base-class
  ''' reference calls the base version, not this one.
  ''' </summary>
  Public Overloads ReadOnly Property DisplayName As String
      Get
          Dim rtn As String = GetDisplayName()
          If rtn = "" Then
              ' The Lookup Model may be provided just by the descendant model
              ' or by an ancestor model further up the chain
              ' In the latter case the descendant will just return Nothing as it doesn't know the lookup type being used
              ' IIf in this case provides a default string if the value is a null string
              If LKViewModel Is Nothing Then
                  ' If GetDisplayName returns nothing usable and there is no lookup, the
                  ' description is used directly. For a record that IsAdded and has an empty
                  ' description, the next line gives "Adding New Record". A description of "Front
                  ' Door" is returned as-is.
                  rtn = CoreFunctions.IIf(RegisterKeyDsc Is Nothing, "", RegisterKeyDsc)
                  If rtn = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then rtn = "Adding New Record"
              Else
            rtn = LKViewModel.DisplayName
          End If
          End If
          Return rtn
      End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
        ' The hook is called twice: once to test and once to return. Only a positive width
        ' overrides the default. For example, a hook result of 0 or -1 gives 800, and 1024 gives
        ' 1024.
        If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  
  Public ReadOnly Property FormHeight As Integer
    Get
        ' Same rule as FormWidth, with 440 as the default height.
        If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 440
    End Get
  End Property


  Private Property vmLK As ObservableCollection(Of ILKRegisterKeyViewModel)

#End Region

#Region " Lookup Properties "
  
  ''' <summary>
  ''' Exposes the base LKViewModel as LKRegisterKeyViewModel. Every field getter falls back to this
  ''' when ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKRegisterKeyViewModel As LKRegisterKeyViewModel
      Get
          Return LKViewModel
      End Get
  End Property

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Used by RegisterKeyViewModel_DesignMode, which builds an instance with no parents.
  ''' </summary>
  Public Sub New()

  End Sub

  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
      Me.ParentRecordCardViewModel = ParentRecordCardViewModel
      Me.ParentContainerViewModel = ParentContainerViewModel
      ' When no separate view model is passed, the record-card parent also serves as
      ' ParentViewModel.
      If ViewModel Is Nothing Then
          Me.ParentViewModel = ParentRecordCardViewModel
      Else
          Me.ParentViewModel = ViewModel
      End If
  End Sub

#End Region

#Region "Common Properties"

  ''' <summary>
  ''' There are no lookup values to set for this record, so this always reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
      Dim success = True
      Return success
  End Function

#End Region

#Region " Dependencies "

  Protected Overrides Sub ClearDependencyLists()

  End Sub

  ''' <summary>
  ''' GetItem calls this right after assigning ItemModel; it has no body here.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()

  End Sub

#End Region

#Region " Setter functions "

  Public Overrides Sub SetRecordID(ID As Guid)
      ' Goes through the RegisterKey setter, so ItemModel must already exist and the new ID passes
      ' through ChangePropertyValue and PropertyModified.
      Me.RegisterKey = ID
  End Sub

#End Region

#Region " Design Support "

  Public Shared ReadOnly Property RegisterKeyViewModel_DesignMode As RegisterKeyViewModel
      Get
          ' Builds a design-time instance with empty models and a lookup attached. Because every
          ' getter checks isDesignMode first, the designer shows the placeholder values and not
          ' these empty models.
          Dim rtn As New RegisterKeyViewModel 
          Dim itm As New RegisterKeyModel 
          rtn.ItemModel = itm            
          Dim child As New LKRegisterKeyModel
          Dim childVM As New LKRegisterKeyViewModel
          childVM.LKRegisterKeyModel = child
          rtn.LKViewModel = childVM
          Return rtn
      End Get
  End Property

#End Region

#Region " Data Functions "

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
      ' Stores the ID on the instance and then delegates, because the parameterless GetItem and
      ' the proxy call both read Me.ID.
      Me.ID = ID
      Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
      Me.IncludeDependantsMask = IncludeDependantsMask

      ' When UpdateRequired returns False, nothing is fetched and an empty ServerReplyContext is
      ' returned.
      If UpdateRequired() = True Then
          Dim loadedLookups As Boolean = Me.LookupsLoaded

          'Load the page lookups if not loaded 
          Me.LookupsLoaded = Await LoadLookups()

          BeforeGetItem()

          Dim proxy As New RegisterKeyProxy
          Dim svrResult = Await proxy.GetRegisterKeyAsync(Me.ID, False)
          If svrResult.Success Then
              ' A successful call with no model is turned into a failure. For example, an unknown
              ' ID produces the message "RegisterKey with ID <id> not found" with Success False.
              If svrResult.Model Is Nothing Then
                  svrResult.ResultInformation = ""
                  svrResult.Success = False
                  svrResult.ErrorContext = New ErrorContext(String.Format("RegisterKey with ID {0} not found", Me.ID), "", "")
                  Return svrResult.ToServerReplyContext()
              Else
                  ' ItemModel is assigned before LoadLinkedTables and AfterGetItem, so both of
                  ' them see the new record.
                  Me.ItemModel = svrResult.Model

                  'Load data from linked tables
                  LoadLinkedTables()

                  AfterGetItem()

                  ' The empty property name signals that every property may have changed, so all
                  ' bindings reread their values. Modified is then cleared so the freshly loaded
                  ' record does not count as edited.
                  RaisePropertyChanged("")
                  Modified = False
              End If
          End If
          ' When the proxy call itself fails, its reply is returned unchanged and ItemModel keeps
          ' its previous value.
          Return svrResult.ToServerReplyContext()
      Else
          Return New ServerReplyContext
      End If
  End Function

  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
      ' If a lookup view model is already attached, nothing is fetched and an empty reply is
      ' returned.
      If LKViewModel IsNot Nothing Then Return New ServerReplyContext

      ' Load this items LKItem

      Using proxy As New RegisterKeyProxy
          Dim lkResult As ServerLKModelReplyContext(Of LKRegisterKeyModel)

          ' Fetches only the lookup row for Me.ID. A failed reply is returned without setting
          ' LKViewModel, so the field getters keep returning defaults until a model or lookup
          ' exists.
          lkResult = Await proxy.RegisterKeyLookupItemAsync(Me.ID, False)
          If lkResult.Success Then
              ' Set lookup details
              LKViewModel = New LKRegisterKeyViewModel With {.LKRegisterKeyModel = lkResult.Model}
              Await LoadLookups()
          End If
          Return lkResult
      End Using
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
      'Check all required fields are filled in before saving
      Dim svrResult = OKToSave()
  
      ' Validation failure returns before StartScreenUpdate, so there is no screen update to end
      ' on this path.
      If svrResult.Success = False Then
          Return svrResult
      End If
      StartScreenUpdate("Updating " & Me.DisplayName, 0)
  
      ' BeforeUpdateUserCode can veto the save. A failed result skips the update and becomes the
      ' return value.
      svrResult = Await BeforeUpdateUserCode()
      If svrResult.Success Then
          Dim regKeyProxy As New RegisterKeyProxy
          ' An unchanged record skips the server call, and the before-hook result is returned as
          ' the outcome.
          If ItemModel.IsAddedOrModifiedOrDeleted Then
              ' UpdateStages is raised before the call and UpdateProgress after it, so the
              ' progress display counts this update as one stage.
              UpdateStages += 1
              svrResult = Await regKeyProxy.UpdateRegisterKeyAsync(ItemModel, False)
              UpdateProgress += 1
              If svrResult.Success Then

                  'Get a reference to the LK Collection the LKViewModel belongs to
                  Dim lkColl As LKRegisterKeyViewModelCollection = Nothing
                  ' A cached lookup collection is used only when the console's current collection
                  ' is an LKRegisterKeyViewModelCollection. Otherwise lkColl stays Nothing, and
                  ' UpdateLKData only sends the sync record.
                  If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKRegisterKeyViewModelCollection Then
                      lkColl = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                  End If

                  ' The after-hook runs only when the server update succeeded. Its result replaces
                  ' svrResult, so an after-hook failure is what Save returns.
                  svrResult = Await AfterUpdateUserCode()
                  If svrResult.Success Then
                      Modified = False

                      ' The same proxy is reused for the sync call and the lookup refresh.
                      Await UpdateLKData(regKeyProxy, lkColl)

                      If lkColl IsNot Nothing Then lkColl.RefreshLookupList()

                      RaisePropertyChanged("LKViewModel")

                      ' Changes are accepted on ItemModel only after UpdateLKData has read its
                      ' WasAdded, WasModified and WasDeleted flags.
                      ItemModel.AcceptAllChanges()

                  End If

              End If

          End If

      End If

      ' EndScreenUpdate runs on every path that started the screen update, including the paths
      ' where a hook or the proxy failed.
      Me.EndScreenUpdate()

      Return svrResult
  End Function

  ''' <summary>
  ''' On add or modify, a sync record is built from the current property values and sent. Then, if a
  ''' collection is given, the refreshed lookup row is fetched and either appended (add) or swapped
  ''' into the entry with the matching ID (modify). On delete, the matching entry is removed from
  ''' the collection and a delete sync is sent.
  ''' </summary>
  Public Async Function UpdateLKData(RegisterKeyProxy As RegisterKeyProxy, LKRegisterKeyViewModelCollection As LKRegisterKeyViewModelCollection) As Task
      'Update the LK Data
      If ItemModel.WasAddedOrModified Then

          ' The sync record is filled through this class's own properties, so each value comes
          ' from ItemModel when it is loaded.
          Dim syncRec As New syncRegisterKeyModel
          With syncRec
              .RegisterKey = Me.RegisterKey
              .RegisterKeyDsc = Me.RegisterKeyDsc
              .RegisterKeyChar = Me.RegisterKeyChar
              .Present = Me.Present
              .Chargeable = Me.Chargeable
              .Colour = Me.Colour
              .Archive = Me.Archive
              .ColourHex = Me.ColourHex
          End With
          ' The sync reply is not inspected. The lookup refresh below runs whatever the reply
          ' contains.
          Dim syncSvrResult = Await RegisterKeyProxy.UpdateRegisterKeyToSyncAsync(True, syncRec, False)

          If LKRegisterKeyViewModelCollection IsNot Nothing Then
              'Update the LK values in the LKRegisterKeyViewModelCollection 
              Dim lkSvrResult = Await RegisterKeyProxy.RegisterKeyLookupItemAsync(Me.RegisterKey, False)
              If lkSvrResult.Success AndAlso lkSvrResult.Model IsNot Nothing Then
                  Dim updatedLKModel As LKRegisterKeyModel = lkSvrResult.Model
                  'This is an Add
                  If ItemModel.WasAdded Then
                      'Update the cached LK data for this RegisterKey
                      If LKRegisterKeyViewModelCollection.vmLK IsNot Nothing Then
                          ' A new record is appended only when the collection already holds a vmLK
                          ' list.
                          LKRegisterKeyViewModelCollection.vmLK.Add(New LKRegisterKeyViewModel With {.LKRegisterKeyModel = updatedLKModel})
                      End If
                  Else
                      ' For an edit, the entry is matched on ID = RegisterKey. If none matches,
                      ' nothing in the cache changes.
                      Dim vmLK = (From lk In LKRegisterKeyViewModelCollection.vmLK Where lk.ID = Me.RegisterKey).FirstOrDefault
                      If vmLK IsNot Nothing Then
                          vmLK.LKRegisterKeyModel = updatedLKModel
                      End If
                  End If
              End If
          End If

      ElseIf ItemModel.WasDeleted Then

          'If this Item has been deleted we need to remove it from the LK Collection
          Dim vmLK As LKRegisterKeyViewModel = Nothing
          Dim deletedLKModel As LKRegisterKeyModel
          If LKRegisterKeyViewModelCollection IsNot Nothing Then
              ' For a delete, the entry is removed from the cached collection before the delete
              ' sync is sent.
              vmLK = (From lk In LKRegisterKeyViewModelCollection.vmLK Where lk.ID = Me.RegisterKey).FirstOrDefault
              deletedLKModel = vmLK.LKRegisterKeyModel
              LKRegisterKeyViewModelCollection.vmLK.Remove(vmLK)
          End If

          ' The delete sync is sent whether or not a collection was supplied.
          Dim syncSvrResult = Await RegisterKeyProxy.DeleteRegisterKeyToSyncAsync(True, Me.RegisterKey, False)
      End If

  End Function

  ''' <summary>
  ''' Sends the same add, modify or delete sync as the other overload but leaves any cached lookup
  ''' collection untouched.
  ''' </summary>
  Public Async Function UpdateLKData(ByVal RegisterKeyProxy As RegisterKeyProxy) As Task
      'Update the LK Data
      If ItemModel.WasAddedOrModified Then
          Dim syncRec As New syncRegisterKeyModel
          With syncRec
              .RegisterKey = Me.RegisterKey
              .RegisterKeyDsc = Me.RegisterKeyDsc
              .RegisterKeyChar = Me.RegisterKeyChar
              .Present = Me.Present
              .Chargeable = Me.Chargeable
              .Colour = Me.Colour
              .Archive = Me.Archive
              .ColourHex = Me.ColourHex
          End With
          Dim syncSvrResult = Await RegisterKeyProxy.UpdateRegisterKeyToSyncAsync(True, syncRec, False)
      ElseIf ItemModel.WasDeleted Then

          Dim syncSvrResult = Await RegisterKeyProxy.DeleteRegisterKeyToSyncAsync(True, Me.RegisterKey, False)
      End If

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
      
      ' There are no lookups to load for this record, so it only marks them loaded. The awaited
      ' Task.FromResult is already complete, so the caller never waits here.
      LookupsLoaded = True

      Return Await Task.FromResult(True)
  End Function

#End Region

End Class
