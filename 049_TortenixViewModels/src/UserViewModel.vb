' Presents one user record on a record card, exposing the UserModel fields (ID, theme, email
' signature, licence flag, archived date), each with a label, visibility rule, tooltip and, for
' the date, a formatted text. When no full model is loaded, the getters read from the lookup view
' model instead. GetItem loads the model through a UserProxy, fills the dependent user-right
' collection and then starts the invitation-status check. Save validates and posts the model,
' pushes a sync copy and refreshes any open user lookup list through UpdateLKData. The toolbar
' buttons for inviting a user and for allocating or removing a licence are declared in
' DefineMenuToolBar, shown or hidden by ShowToolBarTool and handled by ProcessCommandAsync.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports System.Globalization
Imports System.Reflection

''' <summary>
''' Reports ContactCategoryUser through IContactTypeViewModel, and holds an optional
''' ContactViewModel for the person behind the user record.
''' </summary>
Public Class UserViewModel
  Inherits RecordCardBaseViewModel(Of UserModel)
  Implements Tortenix.ViewModels.IContactTypeViewModel

  Private Enum TabIndexEnum
    Detail
    UserGroups
    Signature
  End Enum


#Region "Properties"

  ''' <summary>
  ''' The getter tries its sources in order: the design-mode placeholder, then the loaded ItemModel,
  ''' then the "ID" field of the lookup view model. If none of these is present, the getter reaches
  ''' its end without a Return and yields the default value of Guid.
  ''' </summary>
  <VSEditor("tblUser", "UserID")>
  Public Property UserID As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.UserID
        Else
          If LKUserViewModel IsNot Nothing Then
            Return LKUserViewModel.GetValue(Of Guid)("ID")
          End If
        End If
      End If
    End Get
    Set(value As Guid)
      ' The setter dereferences ItemModel without a check, so a full model must be loaded before
      ' any assignment. The old value is captured first so that PropertyModified can be given what
      ' the field held before the change.
      Dim OrigValue As Guid
      OrigValue = ItemModel.UserID

      ' Change notification is raised only when ChangePropertyValue reports a change, but
      ' PropertyModified runs on every assignment, including one with an identical value.
      If ChangePropertyValue(Of Guid)(ItemModel.UserID, value, "UserID") Then
        RaisePropertyChanged("UserID")
      End If

      PropertyModified("UserID", OrigValue)

    End Set
  End Property

  ''' <summary>
  ''' A label comes from the UserGetLabelDsc override when that override claims the property name.
  ''' Otherwise it comes from GetTextString, with the English text as the fallback.
  ''' </summary>
  Public ReadOnly Property UserID_Label As String
    Get
      Dim LabelDsc As String = ""

      ' The override further down answers only the key "Licence Allocated", so for "UserID" this
      ' call returns False and the text lookup supplies the label.
      If Not UserGetLabelDsc("UserID", LabelDsc) Then
        LabelDsc = GetTextString("UserID", "User ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Visible() As Boolean
    Get

      ' The user-code hook can force the result either way. Only ContinueVisibleChecks goes on to
      ' the built-in rules. Any other enum value leaves the Select without a Return, so the getter
      ' yields False.
      Select Case UserCodeCheckVisibility("UserID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ContinueVisibleChecks
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
      End Select

    End Get
  End Property
  Public ReadOnly Property UserID_ToolTip As String
    Get
      ' The property name serves as the implicit return variable. A user-defined tooltip wins, and
      ' an empty one is replaced by the default prompt.
      UserID_ToolTip = UserDefinedToolTip("UserID")
      If UserID_ToolTip = "" Then UserID_ToolTip = "Enter UserID"
    End Get
  End Property

  <VSEditor("tblUser", "Theme", MaxLength:=50)>
  Public Property Theme As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Theme Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Theme
        Else
          If LKUserViewModel IsNot Nothing Then
            Return LKUserViewModel.GetValue(Of String)("Theme")
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' An assignment of Nothing is ignored completely, so bindings that push Nothing cannot clear
      ' the theme, and no modification is recorded.
      If value Is Nothing Then Exit Property
      Dim OrigValue As String
      OrigValue = ItemModel.Theme

      If ChangePropertyValue(Of String)(ItemModel.Theme, value, "Theme") Then
        RaisePropertyChanged("Theme")
      End If

      PropertyModified("Theme", OrigValue)

    End Set
  End Property

  Public ReadOnly Property Theme_Label As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Theme", LabelDsc) Then
        LabelDsc = GetTextString("Theme", "Theme")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Theme_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("Theme")
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ContinueVisibleChecks
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
          ' In View mode an empty theme hides the field. In any other mode the field is always
          ' shown so that it can be edited.
          If Theme = "" Then Return False
          Return True
      End Select

    End Get
  End Property
  Public ReadOnly Property Theme_ToolTip As String
    Get
      Theme_ToolTip = UserDefinedToolTip("Theme")
      If Theme_ToolTip = "" Then Theme_ToolTip = "Enter Theme"
    End Get
  End Property

  <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
  Public Property EmailSignature As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EmailSignature Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' The signature is fetched lazily on the first read of a saved record. New records are
          ' skipped, as are records whose signature was already read or whose fetch is still in
          ' flight.
          If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.EmailSignature_Read AndAlso Not ItemModel.EmailSignature_Reading Then
            ' ReadEmailSignature is an Async Sub and is not awaited, so this read returns whatever
            ' ItemModel holds right now. The later RaisePropertyChanged makes bindings read the
            ' value again once it has arrived.
            ReadEmailSignature()
          End If
          Return ItemModel.EmailSignature
        Else
          If LKUserViewModel IsNot Nothing Then
            Return LKUserViewModel.GetValue(Of String)("EmailSignature")
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' As with Theme, Nothing is ignored. Any other value, even an unchanged one, sets
      ' EmailSignature_Modified, which marks the lazily loaded field as edited on the model.
      If value Is Nothing Then Exit Property
      Dim OrigValue As String
      OrigValue = ItemModel.EmailSignature

      If ChangePropertyValue(Of String)(ItemModel.EmailSignature, value, "EmailSignature") Then
        RaisePropertyChanged("EmailSignature")
      End If

      ItemModel.EmailSignature_Modified = True
      PropertyModified("EmailSignature", OrigValue)

    End Set
  End Property
  ''' <summary>
  ''' Fetches the signature for this UserID and stores it on the model. EmailSignature_Reading stays
  ''' True for the whole await, so any getter call made meanwhile does not start a second request.
  ''' </summary>
  Private Async Sub ReadEmailSignature()

    ItemModel.EmailSignature_Reading = True

    Dim UserProxy As New DataProxy.UserProxy
    Dim ServerObjectReplyContext As ServerObjectReplyContext(Of String)

    ServerObjectReplyContext = Await UserProxy.GetUserEmailSignatureAsync(UserID, False)

    If ServerObjectReplyContext.Success Then
      ' The Read flag is set before the value is assigned and the change is raised, so the getter
      ' call triggered by the notification does not start another fetch.
      ItemModel.EmailSignature_Read = True
      ItemModel.EmailSignature = ServerObjectReplyContext.ReplyObject
      RaisePropertyChanged("EmailSignature")
      RaisePropertyChanged("EmailSignature_Visible")
      ' Records the loaded value through PropertyModified with an empty original value and False
      ' as the third argument, which separates the load from a user edit.
      PropertyModified("EmailSignature", "", False)
    Else
      ' On failure EmailSignature_Read stays False. Once Reading is cleared below, the next read
      ' of the property tries the fetch again.
      Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Get User EmailSignature", ServerObjectReplyContext.ErrorContext, Nothing)
    End If

    ItemModel.EmailSignature_Reading = False

  End Sub
  Public ReadOnly Property EmailSignature_Label As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("EmailSignature", LabelDsc) Then
        LabelDsc = GetTextString("EmailSignature", "Email Signature")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' In View mode this reads EmailSignature, which can trigger the lazy fetch. ReadEmailSignature
  ''' raises EmailSignature_Visible so that the visibility is evaluated again after the text
  ''' arrives.
  ''' </summary>
  Public ReadOnly Property EmailSignature_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("EmailSignature")
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ContinueVisibleChecks
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
          If EmailSignature = "" Then Return False
          Return True
      End Select

    End Get
  End Property
  Public ReadOnly Property EmailSignature_ToolTip As String
    Get
      EmailSignature_ToolTip = UserDefinedToolTip("EmailSignature")
      If EmailSignature_ToolTip = "" Then EmailSignature_ToolTip = "Enter EmailSignature"
    End Get
  End Property

  ''' <summary>
  ''' The flag that the AllocateLicence and RemoveLicence commands toggle. It also decides which of
  ''' those two toolbar buttons ShowToolBarTool shows.
  ''' </summary>
  <VSEditor("tblUser", "LicenceAllocated")>
  Public Property LicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.LicenceAllocated
        Else
          If LKUserViewModel IsNot Nothing Then
            Return LKUserViewModel.GetValue(Of Boolean)("LicenceAllocated")
          End If
        End If
      End If
    End Get
    Set(value As Boolean)
      Dim OrigValue As Boolean
      OrigValue = ItemModel.LicenceAllocated

      If ChangePropertyValue(Of Boolean)(ItemModel.LicenceAllocated, value, "LicenceAllocated") Then
        RaisePropertyChanged("LicenceAllocated")
      End If

      PropertyModified("LicenceAllocated", OrigValue)

    End Set
  End Property

  Public ReadOnly Property LicenceAllocated_Label As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("LicenceAllocated", LabelDsc) Then
        LabelDsc = GetTextString("LicenceAllocated", "Licence Allocated")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property LicenceAllocated_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("LicenceAllocated")
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ContinueVisibleChecks
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
      End Select

    End Get
  End Property
  Public ReadOnly Property LicenceAllocated_ToolTip As String
    Get
      LicenceAllocated_ToolTip = UserDefinedToolTip("LicenceAllocated")
      If LicenceAllocated_ToolTip = "" Then LicenceAllocated_ToolTip = "Enter LicenceAllocated"
    End Get
  End Property

  ''' <summary>
  ''' Returns an override from UserGetFormattedValue when one is supplied. Otherwise it uses a
  ''' two-digit day, the abbreviated month name of the current UI culture and a two-digit year, and
  ''' it returns an empty string when no date is set.
  ''' </summary>
  Public ReadOnly Property ArchivedDate_Formatted As String
    Get
      Dim FormattedValue As String = ""

      If UserGetFormattedValue("ArchivedDate", FormattedValue) Then Return FormattedValue

      If ArchivedDate.HasValue Then
        Return String.Format(CultureInfo.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", ArchivedDate)
      End If
      Return FormattedValue
    End Get
  End Property
  <VSEditor("tblUser", "ArchivedDate")>
  Public Property ArchivedDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          ' A model without a date gives Nothing, and the lookup fallback is not consulted in that
          ' case.
          If ItemModel.ArchivedDate.HasValue Then
            Return ItemModel.ArchivedDate
          Else
            Return Nothing
          End If
        Else
          If LKUserViewModel IsNot Nothing Then
            Return LKUserViewModel.GetValue(Of Date?)("ArchivedDate")
          End If
        End If
      End If
      ' Reached only when no model is loaded and no lookup view model exists either.
      Return Nothing
    End Get
    Set(value As Date?)
      Dim OrigValue As Date?
      OrigValue = ItemModel.ArchivedDate

      ' The formatted text is derived from this value, so both names are raised together whenever
      ' the date actually changes.
      If ChangePropertyValue(Of Date?)(ItemModel.ArchivedDate, value, "ArchivedDate") Then
        RaisePropertyChanged("ArchivedDate")
        RaisePropertyChanged("ArchivedDate_Formatted")
      End If

      PropertyModified("ArchivedDate", OrigValue)

    End Set
  End Property
  Public ReadOnly Property ArchivedDate_Label As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ArchivedDate", LabelDsc) Then
        LabelDsc = GetTextString("ArchivedDate", "Archived Date")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Backs a checkbox that turns the archived date on or off. Setting it to True always writes
  ''' today's date with the time removed, replacing any earlier date. Setting it to False clears the
  ''' date through the ArchivedDate setter, which records that change as well.
  ''' </summary>
  Public Property ArchivedDate_IsChecked As Boolean
    Get
      Return ArchivedDate.HasValue
    End Get
    Set(value As Boolean)
      Dim OrigValue As Boolean = ArchivedDate.HasValue
      If value = False Then
        ArchivedDate = Nothing
      Else
        ArchivedDate = System.DateTime.Now.Date
      End If

      ' Visibility is raised here because in View mode ArchivedDate_Visible depends on whether a
      ' date is present.
      RaisePropertyChanged("ArchivedDate_IsChecked")
      RaisePropertyChanged("ArchivedDate_Visible")

      PropertyModified("ArchivedDate_IsChecked", OrigValue)

    End Set
  End Property

  Public ReadOnly Property ArchivedDate_Visible() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ContinueVisibleChecks
          If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
          ' In View mode the field is hidden when no date is set. In the other modes it always
          ' shows so that a date can be entered.
          If Not ArchivedDate.HasValue Then Return False
          Return True
      End Select

    End Get
  End Property
  Public ReadOnly Property ArchivedDate_ToolTip As String
    Get
      ArchivedDate_ToolTip = UserDefinedToolTip("ArchivedDate")
      If ArchivedDate_ToolTip = "" Then ArchivedDate_ToolTip = "Enter ArchivedDate"
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Created only when the constructor receives IncludeContact = True. DisplayName, GetDisplayName,
  ''' the invite command and SendUserInviteEmail all dereference it, so they need that to have
  ''' happened.
  ''' </summary>
  Property ContactViewModel() As ContactViewModel

  ''' <summary>
  ''' Uses the abbreviation from GetAbbrv first. When that is empty, it takes the lookup view
  ''' model's abbreviation if one exists, or else derives one from DisplayName.
  ''' </summary>
  Public Overloads ReadOnly Property AbbrvDsc() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "AB"
      Else
        Dim sAbbrev As String = GetAbbrv()
        If sAbbrev = "" Then
          If LKViewModel Is Nothing Then
            sAbbrev = CoreFunctions.GetAbbreviation(DisplayName)
          Else
            sAbbrev = LKViewModel.AbbrvDsc
          End If
        End If
        Return sAbbrev
      End If
    End Get
  End Property

  ''' <summary>
  ''' Starts from GetDisplayName. If that is empty, it falls back to the lookup view model's name,
  ''' or without a lookup it uses the contact's name. A record still being added with no name shows
  ''' "Adding New Record".
  ''' </summary>
  Public Overloads ReadOnly Property DisplayName As String
    Get
      Dim sDisplayName As String = GetDisplayName()
      If sDisplayName = "" Then
        If LKViewModel Is Nothing Then
          sDisplayName = Tortenix.Core.CoreFunctions.IIf(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
          If sDisplayName = "" Then
            If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then sDisplayName = "Adding New Record"
          End If
        Else
          sDisplayName = LKViewModel.DisplayName
        End If
      End If
      Return sDisplayName
    End Get
  End Property

  'Sub-Collection portion
  Property UserRightViewModelCollection As UserRightViewModelCollection

  Private m_CurrentUserRightViewModel As UserRightViewModel
  ''' <summary>
  ''' Holds the user right currently selected in the sub-collection. Change notification is raised
  ''' only when a different instance is assigned.
  ''' </summary>
  Property CurrentUserRightViewModel As UserRightViewModel
    Get
      Return m_CurrentUserRightViewModel
    End Get
    Set(value As UserRightViewModel)
      If ChangePropertyValue(m_CurrentUserRightViewModel, value) Then RaisePropertyChanged("CurrentUserRightViewModel")
    End Set
  End Property

  Property IncludeContact As Boolean

  ''' <summary>
  ''' A positive value from the user-code hook overrides the default width of 800. Zero or a
  ''' negative value keeps the default. The hook is called a second time to fetch the value it
  ''' returns.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  ''' <summary>
  ''' The same rule as the width, with a default height of 380.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 380
    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKUserViewModel)
  ''' <summary>
  ''' Exposes the base LKViewModel under the user-specific lookup type, which the field getters use
  ''' as their fallback source.
  ''' </summary>
  Public ReadOnly Property LKUserViewModel As LKUserViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  ''' <summary>
  ''' Used by the design-mode factory. It leaves the parents, the contact and the dependent
  ''' collection unset.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' ParentViewModel defaults to the parent record card when no view model is passed. The contact
  ''' view model, when it is requested, shares the same parents and optional view model.
  ''' </summary>
  Public Sub New(IncludeContact As Boolean, ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
    Me.IncludeContact = IncludeContact

    If IncludeContact Then
      ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
    End If

  End Sub


  ''' <summary>
  ''' Creates the user-right collection with this instance as its parent and subscribes the base
  ''' LinkedTable_CollectionChanged handler, so that additions and removals in the list reach the
  ''' base class.
  ''' </summary>
  Public Overrides Sub DefineDependantViewModels()
    UserRightViewModelCollection = New UserRightViewModelCollection(Me, ParentContainerViewModel, Me, True)
    AddHandler UserRightViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
  End Sub

  ''' <summary>
  ''' Only empties the user-right collection and always reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim ReturnFlag As Boolean = True

    UserRightViewModelCollection.ClearCollection()


    Return ReturnFlag
  End Function

  Protected Overrides Sub ClearDependencyLists()
    UserRightViewModelCollection.ClearCollection()
  End Sub

  ''' <summary>
  ''' Runs after ItemModel is assigned in GetItem and fills the user-right list from the model's
  ''' UserRightModels. It is skipped when DefineDependantViewModels has not created the collection.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
    If UserRightViewModelCollection IsNot Nothing Then
      UserRightViewModelCollection.LoadDependantList(ItemModel.UserRightModels)
    End If
  End Sub

  ''' <summary>
  ''' Adds the right on the model first and then wraps the new model in the view-model collection,
  ''' so the two lists stay paired. The card is then flagged as modified.
  ''' </summary>
  Function AddUserRight() As UserRightViewModel
    Dim UserRightModel As UserRightModel
    Dim UserRightViewModel As UserRightViewModel
    UserRightModel = ItemModel.AddUserRight()
    UserRightViewModel = UserRightViewModelCollection.Add(UserRightModel)
    Modified = True
    Return UserRightViewModel
  End Function

  ''' <summary>
  ''' Goes through the UserID setter, so the new ID passes through the usual change tracking.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    UserID = ID
  End Sub

  Property UserGroupLK As List(Of LKUserGroupViewModel)

  Public InviteEmailRequired As Boolean

  ''' <summary>
  ''' Builds a new list on every read with archived groups left out. It returns Nothing until
  ''' LoadLookups has filled UserGroupLK.
  ''' </summary>
  Public ReadOnly Property AvailableUserGroupLK As List(Of LKUserGroupViewModel)
    Get
      If UserGroupLK IsNot Nothing Then
        Return (From x In UserGroupLK Where x.Archive = False).ToList
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Builds a detached instance for the designer, with empty user and lookup models attached and no
  ''' parents or contact.
  ''' </summary>
  Public Shared ReadOnly Property UserViewModel_DesignMode As UserViewModel
    Get
      Dim UserViewModel As New UserViewModel
      Dim UserModel As New UserModel
      UserViewModel.ItemModel = UserModel
      Dim LKUserModel As New LKUserModel
      Dim LKViewModel As New LKUserViewModel
      LKViewModel.LKUserModel = LKUserModel
      UserViewModel.LKViewModel = LKViewModel
      Return UserViewModel
    End Get
  End Property


  Private m_Assembly As Assembly

  ''' <summary>
  ''' Caches the assembly that contains this class the first time it is read. FrameworkImageStream
  ''' uses it to find the embedded image.
  ''' </summary>
  Private ReadOnly Property Assembly As Assembly
    Get
      If m_Assembly Is Nothing Then
        m_Assembly = Assembly.GetExecutingAssembly
      End If
      Return m_Assembly
    End Get
  End Property
  Public ReadOnly Property EnsembleLicence_Label As String
    Get
      Return Language.GetLanguageString("Ensemble Licence", "Ensemble Licence")
    End Get
  End Property
  Public ReadOnly Property LicenceNotAllocated_Label As String
    Get
      Return Language.GetLanguageString("LicenceNotAllocated_Label", "This user has not been allocated a licence")
    End Get
  End Property
  ''' <summary>
  ''' Fixed category that identifies this card as the user kind of contact.
  ''' </summary>
  Public ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
    Get
      Return TortenixEnums.ContactCategoryEnum.ContactCategoryUser
    End Get
  End Property


  ''' <summary>
  ''' A status message written by CheckZendevioStatus and shown to the user. Notification is raised
  ''' only when the text changes.
  ''' </summary>
  Public Property ZendevioStatus As String
    Get
      Return m_ZendevioStatus
    End Get
    Set(value As String)
      If ChangePropertyValue(m_ZendevioStatus, value) Then RaisePropertyChanged("ZendevioStatus")
    End Set
  End Property
  Private m_ZendevioStatus As String
  ''' <summary>
  ''' Controls the invite button. A change also calls RefreshToolBar, so the UserInvite visibility
  ''' rule is evaluated again at once.
  ''' </summary>
  Private Property ShowInvite As Boolean
    Get
      Return m_ShowInvite
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowInvite, value) Then
        RaisePropertyChanged("ShowInvite")
        RefreshToolBar()
      End If
    End Set
  End Property
  Private m_ShowInvite As Boolean

  Public ReadOnly Property FrameworkImageStream() As System.IO.Stream
    Get
      ' The resource name is the assembly's simple name plus ".Ensemble.png", for example
      ' "Tortenix.ViewModels.Ensemble.png". GetManifestResourceStream returns Nothing if no such
      ' embedded resource exists.
      Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Ensemble.png")
    End Get
  End Property

  Public Overrides Sub InitialiseViewModel()

  End Sub

  Public Overrides Sub TabIndexChanged(NewTabIndex As Integer)
    MyBase.TabIndexChanged(NewTabIndex)
  End Sub

  ''' <summary>
  ''' Only the "UserGroup" tab is conditional, and it follows the UseGroups setting of the current
  ''' configuration. Every other tab key is visible.
  ''' </summary>
  Overrides Function GetTabVisible(parameter As Object) As Boolean
    Dim bVisible As Boolean = False

    Select Case CStr(parameter)
      Case "UserGroup"
        If EnsembleViewModel.CurrentConfiguration.UseGroups = True Then
          bVisible = True
        Else
          bVisible = False
        End If
        Exit Select
      Case Else
        bVisible = True
    End Select

    Return bVisible
  End Function

  ''' <summary>
  ''' Supplies a fixed text for the key "Licence Allocated" only. Every other name returns False,
  ''' which makes the label getters fall back to GetTextString.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case PropertyName
      Case "Licence Allocated"
        FormattedValue = "This user has not been allocated a licence"
        Return True
    End Select
    Return False
  End Function

  ''' <summary>
  ''' GetItem calls this after storing its own mask, so the mask sent to the proxy is always 1. For
  ''' example, GetItem(ID, 0) stores 0, this sets 1, and GetUserAsync receives 1.
  ''' </summary>
  Public Overrides Sub BeforeGetItem()
    IncludeDependantsMask = 1
  End Sub

  ''' <summary>
  ''' After a new item is added, tells the user-right collection to recompute its AvailableGroups.
  ''' </summary>
  Public Overrides Sub AfterAddItem()
    If UserRightViewModelCollection IsNot Nothing Then
      UserRightViewModelCollection.RaisePropertyChanged("AvailableGroups")
    End If
  End Sub

  ''' <summary>
  ''' Joins the contact's first and last names with one space. For example, "A" and "B" give "A B",
  ''' and two empty names give a single space.
  ''' </summary>
  Public Overrides Function GetDisplayName() As String
    Return ContactViewModel.FirstName & " " & ContactViewModel.LastName
  End Function

  ''' <summary>
  ''' Appends three buttons to the existing ToolBarItems list. Each button's visibility is a lambda
  ''' that calls ShowToolBarTool with the button's key, so it is evaluated again on every toolbar
  ''' refresh. The keys must match the cases in ProcessCommandAsync.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "UserInvite",
                                           .ToolBarToolTip = "Sent User Access Invite to User",
                                           .ButtonPath = "M20.5,18.300014C20.5,18.300014,29.100006,20.400021,29.899994,28.6L0,28.6C0,28.6,2.5,19.600002,9.8999939,18.700008L11.899994,27.300012 13.399994,27.300012 15.099991,22.900019 13.5,20.200008 16.599991,20.200008 15.099991,22.999994 17,27.300012 18.099991,27.300012z M21.699982,1.7000118C21.5,1.7000119,21.399994,1.800018,21.399994,1.9999995L21.399994,7.3000168C21.399994,7.4999985,21.600006,7.6000046,21.699982,7.6000046L30,7.6000046C30.199982,7.6000046,30.299988,7.4000229,30.299988,7.3000168L30.299988,1.9999995C30.299988,1.800018,30.100006,1.7000119,30,1.7000118z M14.799988,0.80001833C16,0.80001821,17.199997,1.1000059,18.199997,1.5L18.199997,9.999998 19.299988,9.999998 19.299988,10.600004 19.299988,13.200009 21.899994,13.200009C20.5,15.600002 17.799988,17.300014 14.799988,17.300014 10.199997,17.300014 6.5,13.600003 6.5,8.999998 6.5,4.499999 10.199997,0.80001821 14.799988,0.80001833z M20,0L31.600006,0C31.799988,9.6322765E-08,32,0.20001226,32,0.3000183L32,8.999998C32,9.2000102,31.799988,9.3000163,31.699982,9.3000163L27.799988,9.3000163 27.799988,10.499998 30.600006,10.499998C30.799988,10.499998,30.899994,10.600004,30.899994,10.800016L30.899994,11.800015C30.899994,11.999997,30.799988,12.100003,30.600006,12.100003L21.199982,12.100003C21,12.100003,20.899994,11.999997,20.899994,11.800015L20.899994,10.800016C20.899994,10.600004,21,10.499998,21.199982,10.499998L24,10.499998 24,9.3000163 20,9.3000163C19.799988,9.3000163,19.699982,9.2000102,19.699982,8.999998L19.699982,0.3000183C19.699982,0.20001226,19.799988,9.6322765E-08,20,0z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("UserInvite")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AllocateLicence",
                                           .ToolBarToolTip = "Allocate a License to this user",
                                           .ButtonPath = "M22.066029,17.159993L26.562017,28.965996 21.267992,26.956992 18.655983,31.999992 14.120017,20.090993 16.022001,19.365988 18.938027,27.021995 20.293013,24.409995 23.045036,25.451987 20.163984,17.883992z M5.4120197,17.027014L7.2580261,17.886013 3.8120136,25.273005 6.6270242,24.374006 7.8330283,27.044003 11.281041,19.651011 13.127048,20.51001 7.8010283,31.925997 5.5170202,26.869002 0,28.632001z M21.753005,2.2989969L23.786045,2.2989969 23.786045,5.3480167 26.835034,5.3480167 26.835034,7.3809967 23.786045,7.3809967 23.786045,10.430016 21.753005,10.430016 21.753005,7.3809967 18.704016,7.3809967 18.704016,5.3480167 21.753005,5.3480167z M14.231772,0.00055122375C15.353053,0.015460968,16.45209,0.33286667,17.431074,0.93717384L18.873051,1.8701639 17.769069,3.5781469 16.345092,2.6551561C15.401107,2.0731621,14.266125,1.8881645,13.166143,2.1481619L11.144175,2.6271563C10.043193,2.8861542,9.111208,3.5591469,8.5172176,4.5191374L7.4252353,6.2881193C6.8392444,7.2351103,6.6512475,8.4000978,6.9072433,9.484087L7.3852358,11.506066C7.6442313,12.606055,8.3162208,13.539046,9.2792053,14.13304L11.047177,15.225029C12.008161,15.819023,13.143143,16.006021,14.243126,15.743024L16.264093,15.265029C17.365075,15.006031,18.29706,14.334038,18.892051,13.372048L19.808036,11.695065 21.590007,12.671055 20.647023,14.394037C19.741037,15.864022,18.361059,16.860012,16.732085,17.244008L14.710118,17.722004C14.228126,17.835002 13.742134,17.892002 13.259142,17.892002 12.11116,17.892002 10.981178,17.573005 9.9791942,16.954011L8.2102222,15.862022C6.7862453,14.982031,5.7902613,13.601045,5.4062672,11.973062L4.9282751,9.9520822C4.5492811,8.3460989,4.829277,6.6221161,5.6962633,5.2191305L6.7882452,3.451148C7.6672311,2.028163,9.0482092,1.0331726,10.676183,0.64817619L12.69815,0.16918182C13.20783,0.049495697,13.722099,-0.0062255859,14.231772,0.00055122375z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("AllocateLicence")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveLicence",
                                           .ToolBarToolTip = "Remove License from this user",
                                           .ButtonPath = "M22.740914,16.705999L27.374948,28.872986 21.918953,26.802003 19.226937,31.999999 14.551948,19.725987 16.511909,18.979985 19.517952,26.869996 20.913949,24.177004 23.749948,25.251986 20.780953,17.452001z M5.5769939,16.568023L7.4789915,17.454021 3.9279957,25.067013 6.8289924,24.140014 8.071991,26.892011 11.624987,19.273019 13.527985,20.159018 8.038991,31.924005 5.6849937,26.71201 0,28.528008z M18.979023,5.5109987L27.357995,5.5109987 27.357995,7.605998 18.979023,7.605998z M14.36869,0.00053596497C15.523967,0.015464783,16.659007,0.34266853,17.666901,0.96622372L19.152928,1.9282131 18.015907,3.6871929 16.54788,2.7372036C15.575862,2.13521,14.403841,1.9512119,13.27282,2.2142096L11.186781,2.7072039C10.06976,2.9712009,9.0837421,3.6821928,8.4817314,4.6581821L7.3557105,6.4811611C6.7436991,7.4721498,6.5536957,8.6421366,6.8217006,9.7741237L7.3147097,11.8601C7.5827146,12.992087,8.2757273,13.954076,9.2657456,14.565069L11.08778,15.692057C12.079798,16.30305,13.246819,16.496048,14.38284,16.224051L16.466879,15.732056C17.583899,15.469059,18.569918,14.757067,19.172929,13.781078L20.116946,12.052098 21.95398,13.059086 20.981962,14.834066C20.050945,16.347049,18.627919,17.374038,16.948888,17.771033L14.862849,18.264027C14.36584,18.381026 13.864831,18.439026 13.366821,18.439026 12.1818,18.439026 11.018778,18.111029 9.9867592,17.473037L8.1657252,16.347049C6.6986985,15.44206,5.6726789,14.019076,5.275672,12.342094L4.7826633,10.256118C4.3856554,8.5791368,4.6666603,6.8471565,5.5736771,5.3801737L6.6996984,3.5571938C7.5917149,2.1132107,9.0507417,1.0592222,10.704772,0.66822624L12.790811,0.17523193C13.314258,0.051483154,13.843565,-0.0062503815,14.36869,0.00053596497z",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveLicence")})


    Return ToolBarItems

  End Function

  ''' <summary>
  ''' The base result is always computed, but it is returned only for keys that this class does not
  ''' handle itself.
  ''' </summary>
  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

    Dim BaseResult As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

    Select Case ToolBarItemKey

      Case "UserInvite"
        ' The invite button needs the parent on tab 1 in View mode, and then it follows ShowInvite
        ' from CheckZendevioStatus.
        If ParentRecordCardViewModel.SelectedTabIndex = 1 AndAlso
            ParentRecordCardViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          Return ShowInvite
        Else
          Return False
        End If

      ' Licence buttons appear only while the parent card is on tab 1 in Edit mode and this card
      ' is on tab 0. Because Allocate requires the flag to be False and Remove requires it to be
      ' True, at most one of the two shows at a time.
      Case "AllocateLicence"
        If ParentRecordCardViewModel.SelectedTabIndex = 1 AndAlso
            ParentRecordCardViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit AndAlso
            SelectedTabIndex = 0 AndAlso
            LicenceAllocated = False Then
          Return True
        Else
          Return False
        End If

      Case "RemoveLicence"
        If ParentRecordCardViewModel.SelectedTabIndex = 1 AndAlso
            ParentRecordCardViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit AndAlso
            SelectedTabIndex = 0 AndAlso
            LicenceAllocated Then
          Return True
        Else
          Return False
        End If

      Case Else
        Return BaseResult
    End Select

  End Function


  ''' <summary>
  ''' Stores the ID first because the overload below reads Me.ID when it calls the proxy.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)

  End Function


  ''' <summary>
  ''' Does the work only when UpdateRequired says so, and otherwise returns a fresh
  ''' ServerReplyContext. The steps are: load lookups, apply the BeforeGetItem mask, fetch the user
  ''' (with the contact when IncludeContact is set), install the model, fill the linked tables, run
  ''' AfterGetItem, refresh all bindings and clear Modified.
  ''' </summary>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    Dim ServerReplyContext As ServerReplyContext

    Me.IncludeDependantsMask = IncludeDependantsMask

    If UpdateRequired() Then

      LookupsLoaded = Await LoadLookups()

      Me.BeforeGetItem()

      Dim UserProxy As New DataProxy.UserProxy
      Dim ServerModelReplyContext As ServerModelReplyContext(Of UserModel)

      ServerModelReplyContext = Await UserProxy.GetUserAsync(ID, Me.IncludeDependantsMask, IncludeContact, False)

      If ServerModelReplyContext.Success Then

        ' A successful reply without a model is turned into a failure with a not-found message, so
        ' callers never see success with no ItemModel.
        If ServerModelReplyContext.Model Is Nothing Then
          ServerModelReplyContext.ResultInformation = ""
          ServerModelReplyContext.Success = False
          ServerModelReplyContext.ErrorContext = New ErrorContext(String.Format("User with ID {0} not found", ID), "", "")
          Return ServerModelReplyContext.ToServerReplyContext
        End If

        ItemModel = ServerModelReplyContext.Model
        LoadLinkedTables()
        ' AfterGetItem is an Async Sub, so GetItem can return before CheckZendevioStatus has
        ' finished and set ShowInvite and ZendevioStatus.
        AfterGetItem()

        ' An empty property name tells INotifyPropertyChanged listeners that every property has
        ' changed, which refreshes the whole card at once.
        RaisePropertyChanged("")
        ' Loading values through the setters can mark the card as modified, so the flag is cleared
        ' after the load is complete.
        MyBase.Modified = False  'set by loading values
      End If
      ServerReplyContext = ServerModelReplyContext.ToServerReplyContext
    Else
      ServerReplyContext = New ServerReplyContext()
    End If

    Return ServerReplyContext

  End Function

  ''' <summary>
  ''' Fetches the lookup row only when no lookup view model exists yet. A failed reply is returned
  ''' as it is and leaves LKViewModel unset. The proxy is disposed in Finally on every path.
  ''' </summary>
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

    If LKViewModel Is Nothing Then

      Dim UserProxy As New DataProxy.UserProxy()
      Dim ServerModelListReplyContext As ServerLKModelReplyContext(Of LKUserModel)

      Try
        ServerModelListReplyContext = Await UserProxy.UserLookupItemAsync(ID, False)
        If ServerModelListReplyContext.Success Then
          LKViewModel = New LKUserViewModel With {.LKUserModel = ServerModelListReplyContext.Model}
          Await LoadLookups()
        End If
        Return ServerModelListReplyContext
      Finally
        If UserProxy IsNot Nothing Then UserProxy.Dispose()
      End Try

    Else
      Return New ServerReplyContext()
    End If

  End Function

  ''' <summary>
  ''' The order is OKToSave, BeforeUpdateUserCode, the server update, AfterUpdateUserCode, the sync
  ''' and lookup refresh, and finally AcceptAllChanges. Any step that fails stops the chain, and its
  ''' reply is what the caller gets.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)

    Dim ServerReplyContext As ServerReplyContext

    ServerReplyContext = OKToSave()

    If ServerReplyContext.Success Then

      StartScreenUpdate("Updating " & DisplayName, 0)

      ServerReplyContext = Await BeforeUpdateUserCode()

      If ServerReplyContext.Success Then

        Dim UserProxy As New DataProxy.UserProxy

        ' An unchanged model makes no server call, and the result is whatever BeforeUpdateUserCode
        ' returned.
        If ItemModel.IsAddedOrModifiedOrDeleted Then

          ' UpdateStages and UpdateProgress drive the progress display that StartScreenUpdate
          ' opened.
          UpdateStages += 1

          ServerReplyContext = Await UserProxy.UpdateUserAsync(ItemModel, False)
          UpdateProgress += 1

          If ServerReplyContext.Success Then

            Dim LKUserViewModelCollection As LKUserViewModelCollection

            LKUserViewModelCollection = Nothing
            ' A lookup collection is used only when the console is currently showing a user lookup
            ' list. Otherwise it stays Nothing, and the list refresh and the user-right sync below
            ' are skipped.
            If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKUserViewModelCollection Then
              LKUserViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKUserViewModelCollection)
            End If

            ServerReplyContext = Await AfterUpdateUserCode()

            If ServerReplyContext.Success Then

              ' Modified is cleared before the sync so that the card is no longer flagged as dirty
              ' while the lookup entries are being updated.
              Modified = False

              Await UpdateLKData(UserProxy, LKUserViewModelCollection)

              If LKUserViewModelCollection IsNot Nothing Then
                LKUserViewModelCollection.RefreshLookupList()

                Dim UserRightProxy As New Tortenix.Xperios.DataProxy.UserRightProxy

                ' Pushes each loaded user right in the filtered list through its own UpdateLKData
                ' before the dependent list is refreshed.
                For Each UserRightViewModel As UserRightViewModel In UserRightViewModelCollection.vmFilteredList
                  If UserRightViewModel.ItemModel IsNot Nothing Then
                    Await UserRightViewModel.UpdateLKData(UserRightProxy)
                  End If
                Next

                UserRightViewModelCollection.RefreshDependantList()
              End If

              RaisePropertyChanged("LKViewModel")

              ' Runs last because UpdateLKData reads WasAddedOrModified and WasDeleted, which must
              ' still describe the save that just happened.
              ItemModel.AcceptAllChanges()

            End If
          End If
        End If
      End If
      ' Pairs with StartScreenUpdate and runs whenever OKToSave succeeded, including when a later
      ' step failed.
      EndScreenUpdate()
    End If
    Return ServerReplyContext

  End Function

  ''' <summary>
  ''' Copies the current property values into a sync model and pushes it. When a lookup list is
  ''' given, it then refetches the lookup row: for a new user it appends an entry, and for an edited
  ''' one it replaces the model of the entry whose ID matches. A deleted user has its entry removed
  ''' before the sync delete is sent.
  ''' </summary>
  Public Async Function UpdateLKData(UserProxy As DataProxy.UserProxy, LKUserViewModelCollection As LKUserViewModelCollection) As Task

    Dim syncUserModel As syncUserModel
    Dim ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKUserModel)
    Dim LKUserModel As LKUserModel
    Dim LKUserViewModel As LKUserViewModel
    Dim LKUserDeleteViewModel As LKUserViewModel
    Dim LKModel As LKUserModel

    If ItemModel.WasAddedOrModified Then

      syncUserModel = New syncUserModel
      syncUserModel.UserID = UserID
      syncUserModel.Theme = Theme
      syncUserModel.EmailSignature = EmailSignature
      syncUserModel.LicenceAllocated = LicenceAllocated
      syncUserModel.Archive = Archive
      syncUserModel.ArchivedDate = ArchivedDate

      ' The reply from the sync push is not inspected, and the lookup refresh continues either
      ' way.
      Await UserProxy.UpdateUserToSyncAsync(True, syncUserModel, False)

      If LKUserViewModelCollection IsNot Nothing Then

        ServerLKModelReplyContext = Await UserProxy.UserLookupItemAsync(UserID, False)

        If ServerLKModelReplyContext.Success AndAlso ServerLKModelReplyContext.Model IsNot Nothing Then

          LKUserModel = ServerLKModelReplyContext.Model

          If ItemModel.WasAdded Then

            If LKUserViewModelCollection.vmLK IsNot Nothing Then
              LKUserViewModelCollection.vmLK.Add(New LKUserViewModel With {.LKUserModel = LKUserModel})
            End If

          Else

            ' The entry is matched on lk.ID equal to UserID. When no entry matches, nothing in the
            ' list is changed.
            LKUserViewModel = (From lk In LKUserViewModelCollection.vmLK Where lk.ID = UserID).FirstOrDefault
            If LKUserViewModel IsNot Nothing Then LKUserViewModel.LKUserModel = LKUserModel

          End If
        End If
      End If

    ElseIf ItemModel.WasDeleted Then

      LKUserDeleteViewModel = Nothing
      If LKUserViewModelCollection IsNot Nothing Then
        ' The matching entry is found and removed from the list before the sync delete, so the
        ' list updates even while the server call is still pending.
        LKUserDeleteViewModel = (From lk In LKUserViewModelCollection.vmLK Where lk.ID = UserID).FirstOrDefault
        LKModel = LKUserDeleteViewModel.LKUserModel

        LKUserViewModelCollection.vmLK.Remove(LKUserDeleteViewModel)

      End If

      Await UserProxy.DeleteUserToSyncAsync(True, UserID, False)

    End If

  End Function

  ''' <summary>
  ''' The same sync push or delete as the overload above, but without touching any lookup list.
  ''' </summary>
  Public Async Function UpdateLKData(UserProxy As DataProxy.UserProxy) As Task

    Dim syncUserModel As syncUserModel

    If ItemModel.WasAddedOrModified Then

      syncUserModel = New syncUserModel
      syncUserModel.UserID = UserID
      syncUserModel.Theme = Theme
      syncUserModel.EmailSignature = EmailSignature
      syncUserModel.LicenceAllocated = LicenceAllocated
      syncUserModel.Archive = Archive
      syncUserModel.ArchivedDate = ArchivedDate

      Await UserProxy.UpdateUserToSyncAsync(True, syncUserModel, False)

    ElseIf ItemModel.WasDeleted Then

      Await UserProxy.DeleteUserToSyncAsync(True, UserID, False)

    End If

  End Function


  ''' <summary>
  ''' LookupsLoaded is set before the await, so a second call made during the fetch does nothing.
  ''' After ConfigureAwait(False), the rest of the method, including the change notifications, may
  ''' run on a thread-pool thread. A failed fetch leaves an empty list rather than Nothing, and the
  ''' method always returns True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    If Not LookupsLoaded Then

      LookupsLoaded = True

      Dim UserGroupProxy As New DataProxy.UserGroupProxy
      Dim ServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKUserGroupModel)

      ServerLKModelListReplyContext = Await UserGroupProxy.UserGroupLookupAsync("", False).ConfigureAwait(False)

      Dim UserGroupLK As New List(Of LKUserGroupViewModel)

      If ServerLKModelListReplyContext.Success Then

        For Each LKUserGroupModel As LKUserGroupModel In ServerLKModelListReplyContext.ModelList
          UserGroupLK.Add(New LKUserGroupViewModel With {.LKUserGroupModel = LKUserGroupModel})
        Next

        Me.UserGroupLK = UserGroupLK

      Else

        Me.UserGroupLK = New List(Of LKUserGroupViewModel)

      End If

      RaisePropertyChanged("AvailableUserGroupLK")
      RaisePropertyChanged("UserGroup_DisplayName")
      RaisePropertyChanged("UserGroup_DisplayName")

    End If

    Return True

  End Function


  ''' <summary>
  ''' Asks the user-right collection to re-read its filtered list, then returns a new reply context
  ''' wrapped in a completed task.
  ''' </summary>
  Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
    Dim ServerReplyContext As New ServerReplyContext
    UserRightViewModelCollection.RaisePropertyChanged("vmFilteredList")
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

#Region "Command Processing"

  ''' <summary>
  ''' Refreshes the user-right summaries after a load and then runs the invitation-status check.
  ''' Because this is an Async Sub, callers cannot await its completion.
  ''' </summary>
  Public Overrides Async Sub AfterGetItem()
    If UserRightViewModelCollection IsNot Nothing Then
      UserRightViewModelCollection.RaisePropertyChanged("AvailableGroups")
      UserRightViewModelCollection.RaisePropertyChanged("UserRightMemberDsc")
    End If
    Await CheckZendevioStatus()

  End Sub

  ''' <summary>
  ''' The base class is given the command first, and anything it processes is returned unchanged.
  ''' The three toolbar keys are handled here and always report themselves as processed. Unknown
  ''' keys return the base reply.
  ''' </summary>
  Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)

    Dim CommandReplyContext As CommandReplyContext

    CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

    If CommandReplyContext.CommandProcessed Then

      Return CommandReplyContext

    End If

    Select Case CStr(Param)

      Case "UserInvite"

        ' The sender address comes from the current user's work email, so that must be filled in
        ' before an invite can be sent.
        If CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.WorkEmail = "" Then
          Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Send User Invite", "Before sending an Email invitation you must first add you own email address to your user record")
          Return New CommandReplyContext(True)
        End If

        ' The recipient needs a work or private email. SendUserInviteEmail relies on this check to
        ' always have an address to send to.
        If ContactViewModel.WorkEmail = "" AndAlso ContactViewModel.Email = "" Then
          Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Send User Invite", "Before sending an Email invitation you must first add either a Private or Work Email to the Users Record")
          Return New CommandReplyContext(True)
        End If

        Await SendUserInviteEmail()
        Return New CommandReplyContext(True)


      ' Counts the users who already hold a licence and are not archived, then compares that count
      ' with NoOfLicences on the customer's product-licence entry whose ProductIDStr matches. For
      ' example, with 5 licences and 5 already allocated, 5 >= 5 blocks the allocation, while 4
      ' allocated would allow it. A missing entry also blocks it.
      Case "AllocateLicence"

        Dim UserProxy As DataProxy.UserProxy
        Dim ServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKUserModel)
        Dim LicenceTotal As Integer = 0
        Dim ProductLicenceModel As Tortenix.Models.ProductLicenceModel

        UserProxy = New DataProxy.UserProxy()
        Try

          ServerLKModelListReplyContext = Await UserProxy.UserLookupAsync("LicenceAllocated=1 and tblUser.Archive=0", False)

          If Not ServerLKModelListReplyContext.Success Then
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Read Users", ServerLKModelListReplyContext, Nothing)
            Return New CommandReplyContext(True)
          End If

          LicenceTotal = ServerLKModelListReplyContext.ModelList.Count()

        Finally
          If UserProxy IsNot Nothing Then UserProxy.Dispose()
        End Try

        ProductLicenceModel = (From x In EnsembleViewModel.CurrentCustomer.ProductLicenceModels Where x.ProductIDStr = "6F91ED84-CD8D-4B61-8F8C-6908E38C29D7").FirstOrDefault
        If ProductLicenceModel Is Nothing OrElse LicenceTotal >= ProductLicenceModel.NoOfLicences Then
          Tortenix.Core.ViewModels.BaseViewModel.DisplayMessage("Allocate Licence", "All licences have been assigned - please goto the Licence manager to add additional licences")
          Return New CommandReplyContext(True)
        End If
        ' Only sets the flag on the model, so the allocation is stored on the next Save.
        ' RefreshToolBar then swaps the Allocate button for the Remove button.
        LicenceAllocated = True
        RefreshToolBar()
        Return New CommandReplyContext(True)

      ' Removal needs no count check. It clears the flag for the next Save and refreshes the
      ' toolbar.
      Case "RemoveLicence"
        LicenceAllocated = False
        RefreshToolBar()
        Return New CommandReplyContext(True)

      Case Else
        Return CommandReplyContext
    End Select

  End Function

  'Activity

  Public Async Function SendUserInviteEmail() As Task

    ' Sends an invitation to this user in several steps. First it fetches the resolved HTML and
    ' plain templates and stops on either failure. Then it stores a web link that expires after
    ' seven days, builds the portal URL that carries that link, and queues a contact activity
    ' holding the templates and the token substitutions. Finally UpdateListAsync submits it and
    ' the outcome is reported to the user.
    Dim PlainEmailTemplate As String
    Dim HTMLEmailTemplate As String
    Dim EmailTemplateProxy As DataProxy.EmailTemplateProxy
    Dim HTMLServerObjectReplyContext As ServerObjectReplyContext(Of String)
    Dim PlainServerObjectReplyContext As ServerObjectReplyContext(Of String)
    Dim Subject As String
    Dim WebLinkProxy As DataProxy.WebLinkProxy
    Dim WebLinkModel, UpdateWebLinkModel As WebLinkModel
    Dim ServerReplyContext As ServerReplyContext
    Dim UserAccessURL As String
    Dim TokenFields As String
    Dim TokenValues As String
    Dim CommunicationInfo, ContactCommunicationInfo As CommunicationInfo
    Dim FromEmail, FromName, ToEmail As String
    Dim ContactActivityViewModelCollection As ContactActivityViewModelCollection

    ' The sender is the current user's work email, which ProcessCommandAsync has already checked
    ' is not empty.
    FromEmail = CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.WorkEmail
    FromName = CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.WorkEmail
    PlainEmailTemplate = ""
    HTMLEmailTemplate = ""

    EmailTemplateProxy = New DataProxy.EmailTemplateProxy

    ' Finally disposes the template proxy even when Exit Function leaves from inside the Try.
    Try
      HTMLServerObjectReplyContext = Await EmailTemplateProxy.GetResolvedEmailTemplateAsync(Tortenix.Models.EmailTemplateModel.EmailTemplateTypeEnum.UserInvitation, Tortenix.Models.EmailTemplateModel.EmailTemplateFormatEnum.HTML, Nothing, False)
      If Not HTMLServerObjectReplyContext.Success Then
        Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Send Invitation - Get HTML Email", HTMLServerObjectReplyContext.ErrorContext, Nothing)
        Exit Function
      Else
        HTMLEmailTemplate = HTMLServerObjectReplyContext.ReplyObject
      End If

      PlainServerObjectReplyContext = Await EmailTemplateProxy.GetResolvedEmailTemplateAsync(Tortenix.Models.EmailTemplateModel.EmailTemplateTypeEnum.UserInvitation, Tortenix.Models.EmailTemplateModel.EmailTemplateFormatEnum.Plain, Nothing, False)
      If Not PlainServerObjectReplyContext.Success Then
        Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Send Invitation - Get Plain Email", PlainServerObjectReplyContext.ErrorContext, Nothing)
        Exit Function
      Else
        PlainEmailTemplate = PlainServerObjectReplyContext.ReplyObject
      End If

    Finally
      If EmailTemplateProxy IsNot Nothing Then EmailTemplateProxy.Dispose()
    End Try

    ' The work email is preferred, with the private email as the fallback. ProcessCommandAsync has
    ' ensured that at least one of them is filled in.
    ToEmail = ContactViewModel.WorkEmail
    If ToEmail = "" Then ToEmail = ContactViewModel.Email

    Subject = "Invitation to join the Tortenix Ensemble User Team"

    WebLinkProxy = New DataProxy.WebLinkProxy

    WebLinkModel = New WebLinkModel
    WebLinkModel.WebLink = System.Guid.NewGuid() 'This is the guid that inext left to link to
    WebLinkModel.WebLinkType = 100011 'This needs to be unieq for the websiite the linnks to
    WebLinkModel.WebLinkKey = ID
    WebLinkModel.WebLinkInfo = CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.FirstName 'anything here for reference
    WebLinkModel.ExpiresDateTime = System.DateTime.Now.AddDays(7) 'the weblink will expire if someone views after this lets picj 7 Days

    ' Both variables refer to the same instance, so the WebLink Guid read later for the URL is the
    ' one that was sent to the server.
    UpdateWebLinkModel = WebLinkModel

    ' When the web link cannot be stored, no email is sent, because the URL would point at a link
    ' that does not exist.
    ServerReplyContext = Await WebLinkProxy.UpdateWebLinkAsync(UpdateWebLinkModel, False)
    If Not ServerReplyContext.Success Then
      Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Send Invitation", String.Format("An email inviting {0} to be a user failed due to error - {1}", DisplayName, ServerReplyContext.ErrorContext.Message))
      Exit Function
    End If

    UserAccessURL = ""

    ' The URL is built as the portal address, then "/Account/Weblink/", the customer ID, and the
    ' query "?weblink=" with the new link Guid. For example, address P, customer C and link G give
    ' "P/Account/Weblink/C?weblink=G".
    UserAccessURL = String.Format("{0}/Account/Weblink/{1}?weblink={2}", WebPortal.WebPortalAddress(DataProxy.ProxyHelper.LiveOrTest, EnsembleViewModel.CurrentCustomer.CustomerPrefix), EnsembleViewModel.CurrentCustomer.CustomerID.ToString, UpdateWebLinkModel.WebLink.ToString)

    ' The fields and values are matched by position in their pipe-separated lists. The first
    ' value, BusinessName, replaces {BusinessName}, and the fourth, the access URL, replaces
    ' {WebPortalAddress}.
    TokenFields = "{BusinessName}|{UserName}|{IssueUserName}|{WebPortalAddress}"
    TokenValues = String.Format("{0}|{1}|{2}|{3}", EnsembleViewModel.CurrentConfiguration.BusinessName, ContactViewModel.FirstName, CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.FirstName, UserAccessURL)

    ' ContactID and LinkID both carry this user's ID with the User link type. ContactName receives
    ' the contact's last name.
    CommunicationInfo = New CommunicationInfo
    CommunicationInfo.ContactID = ID
    CommunicationInfo.Email = ToEmail
    CommunicationInfo.FirstName = ContactViewModel.FirstName
    CommunicationInfo.ContactName = ContactViewModel.LastName
    CommunicationInfo.Individual = True
    CommunicationInfo.Mobile = ContactViewModel.Mobile1
    CommunicationInfo.Title = ContactViewModel.Title
    CommunicationInfo.LinkType = Tortenix.Models.CommunicationInfo.CommunicationLinkTypeEnum.User
    CommunicationInfo.LinkID = ID
    ContactCommunicationInfo = CommunicationInfo

    ContactActivityViewModelCollection = New ContactActivityViewModelCollection
    ' Queues one activity whose sender is the current user's UserID, with both template bodies and
    ' the token lists. Nothing is submitted until UpdateListAsync runs.
    ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, FromEmail, ContactCommunicationInfo, Subject, PlainEmailTemplate, HTMLEmailTemplate, TokenFields, TokenValues, Nothing)
    ServerReplyContext = Await ContactActivityViewModelCollection.UpdateListAsync()

    If Not ServerReplyContext.Success Then
      Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Send User Invite", ServerReplyContext.ErrorContext, Nothing)
    Else
      Tortenix.Core.ViewModels.BaseViewModel.DisplayMessage("Send Invitation", "Invitation has been sent to " & ContactViewModel.FirstName)
    End If

  End Function

  ''' <summary>
  ''' Casts ParentRecordCardViewModel to ContactViewModel, so the parent card must be a contact
  ''' card. The local variable shadows the class property. The check has three outcomes: an accepted
  ''' invitation hides the invite button, a contact with no duplicate email shows it, and a
  ''' duplicate email hides it and names the other record.
  ''' </summary>
  Public Async Function CheckZendevioStatus() As Task

    Dim ContactViewModel As ContactViewModel
    Dim ContactProxy As DataProxy.ContactProxy
    Dim ServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKContactModel)

    ContactViewModel = CType(ParentRecordCardViewModel, ContactViewModel)

    If ContactViewModel.ZendevioContactID IsNot Nothing Then

      ZendevioStatus = Language.GetLanguageString("InvitationAccepted", "This person has accepted a their invitation to act as an Ensemble User")
      ShowInvite = False

    Else

      ' The invite button is shown before the duplicate lookup starts and is hidden again only if
      ' a duplicate is found. A failed lookup therefore leaves the button visible.
      ShowInvite = True
      ZendevioStatus = Language.GetLanguageString("InvitationNotAccepted", "This person has not yet accepted a user invitation and cannot yet act as an Ensemble User")

      ContactProxy = New DataProxy.ContactProxy
      ' The filter finds other contacts whose non-empty Email or WorkEmail equals this contact's,
      ' excluding the contact itself. Single quotes in each value are doubled, so o'a becomes
      ' o''a, and a Nothing email becomes an empty string first.
      ServerLKModelListReplyContext = Await ContactProxy.ContactLookupAsync(String.Format("((Email <>'' and Email='{0}') or (WorkEmail <> '' and WorkEmail='{1}')) and ContactID<>'{2}'", If(ContactViewModel.Email, "").Replace("'", "''"), If(ContactViewModel.WorkEmail, "").Replace("'", "''"), ContactViewModel.ContactID.ToString), False)
      If Not ServerLKModelListReplyContext.Success Then
        Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage(Language.GetLanguageString("ErrorMessage", "Read Contacts with Same Email as this user"), ServerLKModelListReplyContext.ErrorContext, Nothing)
      Else
        If ServerLKModelListReplyContext.ModelList.Count > 0 Then
          ShowInvite = False
          ' Only the first matching contact is reported. Its first name, last name and first
          ' address line fill the {0}, {1} and {2} placeholders at the end of the combined
          ' localized text.
          ZendevioStatus = String.Format(Language.GetLanguageString("ZendevioNotAssociated", "A Zendevio Account has not been associated with this user and so they can't yet log into the system.") _
                                         & vbCrLf & vbCrLf _
                                         & Language.GetLanguageString("DeassociateAccount", "Another contact record exists with the same email and you will need to deassociated the Zendevio Account from the other contact record or merge the records before you can invite this user") _
                                         & vbCrLf & vbCrLf _
                                         & Language.GetLanguageString("OtherContact", "The other contact is {0} {1}, {2}"), ServerLKModelListReplyContext.ModelList(0).FirstName, ServerLKModelListReplyContext.ModelList(0).LastName, ServerLKModelListReplyContext.ModelList(0).AddressLine1)
        End If
      End If

    End If

  End Function

#End Region

End Class
