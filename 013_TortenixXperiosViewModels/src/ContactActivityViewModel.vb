' Wraps a ContactActivityModel so a data-bound form can edit it. Each field has a value property
' that reads and writes through ItemModel, plus companion _Label, _Visible and _ToolTip
' properties, and for some fields _Formatted or _IsChecked. Value setters share one sequence:
' ChangePropertyValue, change notifications for the field and the companions derived from it,
' MarkAsModified on the model, the parent collection's Modified flag when attached, this view
' model's Modified flag, then PropertyModified with the previous value. Companions first ask the
' user hooks (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue)
' and only fall back to XperiosLanguage strings or built-in rules when the hook gives nothing. In
' design mode the getters return placeholder values, so a designer can render without a model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivityViewModel
    Inherits ListModifyItemBaseViewModel

    Private _ContactActivityAttachmentViewModelCollection As ContactActivityAttachmentViewModelCollection
    Private _ContactActivityItemViewModelCollection As ContactActivityItemViewModelCollection

#Region "Public Collections"

    Private m_CampaignStageLK As List(Of LKCampaignStageViewModel)
    Private m_CampaignStage_CampaignStageLK As LKCampaignStageViewModel
    Private m_UserID_ContactLK As LKContactViewModel

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Builds the key/text pairs for the activity-type enum from CoreFunctions.GetEnumList and
    ''' rebuilds them on every read, so each access enumerates the enum again.
    ''' </summary>
    Public ReadOnly Property ContactActivityTypeEnums As IEnumerable(Of KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String))
        Get
            Dim _EnumList = CoreFunctions.GetEnumList(Of ContactActivityModel.ContactActivityTypeEnum)
            ' Sorting by the display text rather than by the key means the list order follows the
            ' alphabet, not the enum's numeric order.
            Return _EnumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedContactActivityType As KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)
        Get
            ' When ContactActivityType is Nothing or matches no enum entry, FirstOrDefault
            ' returns a default pair: its Key is the enum's zero value and its text is
            ' Nothing. The HasValue test keeps a null Integer? out of the comparison, so it
            ' matches no entry.
            Return ContactActivityTypeEnums.Where(Function(x) ContactActivityType.HasValue AndAlso x.Key = ContactActivityType.Value).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String))
            ' Only the enum key is kept. It goes through the ContactActivityType setter, so
            ' picking an entry runs the full change-tracking path; the pair's text is discarded.
            ContactActivityType = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Exposes the base class's ParentListCollection as the typed collection; the setters below
    ''' touch it only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ContactActivityViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member with a typed view of the same ItemModelBase object, so both names
    ''' read and write one shared model.
    ''' </summary>
    Public Shadows Property ItemModel As ContactActivityModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As ContactActivityModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the property to the BCCMail column of tblContactActivity with a 4000-character limit
    ''' for the editor.
    ''' </summary>
    <VSEditor("tblContactActivity", "BCCMail", MaxLength:=4000)>
    Public Property BCCMail As String
        Get
            ' Design-mode placeholder, so the form designer shows text without a loaded model.
            If Bootstrapper.IsDesignMode Then
                Return "(BCCMail Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.BCCMail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the stored value stays and nothing is marked
            ' modified. To clear the field, assign an empty string.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue = ItemModel.BCCMail
                    ' Change notification is raised only when ChangePropertyValue reports that the
                    ' value actually changed.
                    If ChangePropertyValue(ItemModel.BCCMail, value, "BCCMail") Then
                        RaisePropertyChanged("BCCMail")
                    End If
                    ' These flags and PropertyModified run even when the new text equals the old
                    ' one, so re-assigning the same value still marks the model, the attached
                    ' parent collection and this view model as modified.
                    ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' OldValue was captured before ChangePropertyValue ran, so PropertyModified
                    ' receives the pre-edit text.
                    PropertyModified("BCCMail", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the label through dsc. Only when it returns
    ''' False is the language lookup used, keyed by the field name with the English default as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property BCCMail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("BCCMail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BCCMail", "BCCMail")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the user hook override everything. Notspecified falls back to a rule: in
    ''' View mode an empty field is hidden, and in any other mode it is shown. Any other enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property BCCMail_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("BCCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check visibility
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so both a missing and
                        ' an empty address hide the field in View mode.
                        If Me.BCCMail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins when it is non-empty; otherwise the language string keyed
    ''' BCCMail_ToolTip is used, defaulting to "Enter BCCMail".
    ''' </summary>
    Public ReadOnly Property BCCMail_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("BCCMail")
            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("BCCMail_ToolTip", "Enter BCCMail")
            End If
            Return _ToolTip
        End Get
    End Property

    <VSEditor("tblContactActivity", "CampaignStage")>
    Public Property CampaignStage As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.CampaignStage.HasValue Then
                    Return ItemModel.CampaignStage
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, this one accepts Nothing, so assigning Nothing clears the
            ' stage and still runs the modification steps.
            If Not ItemModel Is Nothing Then
                Dim OldValue = ItemModel.CampaignStage
                If ChangePropertyValue(ItemModel.CampaignStage, value, "CampaignStage") Then
                    RaisePropertyChanged("CampaignStage")
                    ' CampaignStage_Visible and CampaignStage_CampaignStageLK depend on the stage
                    ' value, so their bindings are told to re-read.
                    RaisePropertyChanged("CampaignStage_Visible")
                    RaisePropertyChanged("CampaignStage_CampaignStageLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("CampaignStage", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CampaignStage_Label As String
        Get
            Dim dsc As String = ""
            ' Same label pattern as the other fields: hook first, then the language key
            ' CampaignStage with "Campaign Stage" as the default.
            If Not UserGetLabelDsc("CampaignStage", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CampaignStage", "Campaign Stage")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox proxy for the nullable stage; the checked state is always derived from
    ''' CampaignStage.HasValue and never stored separately.
    ''' </summary>
    Public Property CampaignStage_IsChecked As Boolean
        Get
            Return CampaignStage.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change, so PropertyModified reports the checkbox state the user
            ' saw before clicking.
            Dim OldValue = CampaignStage.HasValue
            ' Unchecking clears the stage through the CampaignStage setter, which performs the
            ' modification tracking.
            If value = False Then
                CampaignStage = Nothing
            Else
                ' With no stages available, a message is shown and nothing is assigned, so
                ' CampaignStage stays without a value and the getter still reads False.
                If AvailableCampaignStageLK.Count = 0 Then
                    DisplayMessage("Select " & CampaignStage_Label, "No 'Campaign Stages' found. Please close this form and define at least one 'Campaign Stage' in order to select this option")
                Else
                    ' Checking selects the first available stage through
                    ' CampaignStage_CampaignStageLK instead of writing CampaignStage directly. The
                    ' checkbox then reads as checked only if that assignment results in a stage
                    ' value.
                    CampaignStage_CampaignStageLK = AvailableCampaignStageLK(0)
                    RaisePropertyChanged("CampaignStage_CampaignStageLK")
                End If
            End If
            ' These notifications fire on every path, including the empty-list case, so a bound
            ' checkbox re-reads HasValue and returns to unchecked when no stage could be chosen.
            RaisePropertyChanged("CampaignStage_IsChecked")
            RaisePropertyChanged("CampaignStage_Visible")
            PropertyModified("CampaignStage_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the field is hidden while no stage is set; in other modes it is shown unless
    ''' the user hook says otherwise.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("CampaignStage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check visibility
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not CampaignStage.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CampaignStage_ToolTip As String
        Get
            ' The tooltip comes from the user hook when non-empty; otherwise the language key
            ' CampaignStage_ToolTip is used, with "Enter Campaign Stage" as the default.
            Dim _ToolTip As String = UserDefinedToolTip("CampaignStage")
            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("CampaignStage_ToolTip", "Enter Campaign Stage")
            End If
            Return _ToolTip
        End Get
    End Property

    <VSEditor("tblContactActivity", "CCMail", MaxLength:=4000)>
    Public Property CCMail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CCMail Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.CCMail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same rule as BCCMail: Nothing is ignored, and only a non-Nothing string reaches the
            ' model and the modification flags.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue = ItemModel.CCMail
                    If ChangePropertyValue(ItemModel.CCMail, value, "CCMail") Then
                        RaisePropertyChanged("CCMail")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("CCMail", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CCMail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("CCMail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CCMail", "CCMail")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property CCMail_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("CCMail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check visibility
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' As with BCCMail, Nothing and "" compare equal here, so a missing CC list
                        ' also hides the field in View mode.
                        If Me.CCMail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CCMail_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("CCMail")
            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("CCMail_ToolTip", "Enter CCMail")
            End If
            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for the completion date. A user-supplied formatted value wins. Otherwise the
    ''' date is written as two-digit day, abbreviated month name and two-digit year, with the month
    ''' name taken from the current UI culture. A missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property Completed_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("Completed", _Value) Then
                If Completed.HasValue Then
                    _Value = String.Format(
                        System.Threading.Thread.CurrentThread.CurrentUICulture,
                        "{0:dd-MMM-yy}", Completed)
                End If
            End If
            Return _Value
        End Get
    End Property

    <VSEditor("tblContactActivity", "Completed")>
    Public Property Completed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.Completed.HasValue Then
                    Return ItemModel.Completed
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing is accepted and clears the date. The formatted and visibility companions are
            ' notified because both are computed from this value.
            If Not ItemModel Is Nothing Then
                Dim OldValue = ItemModel.Completed
                If ChangePropertyValue(ItemModel.Completed, value, "Completed") Then
                    RaisePropertyChanged("Completed")
                    RaisePropertyChanged("Completed_Formatted")
                    RaisePropertyChanged("Completed_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Completed", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Completed_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Completed", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Completed", "Completed")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox proxy for the completion date: checked means a date is present.
    ''' </summary>
    Public Property Completed_IsChecked As Boolean
        Get
            Return Completed.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Completed.HasValue
            ' Checking always writes today's date, even if a date was already set, so re-checking
            ' replaces an earlier completion date with today.
            If value = True Then
                ' .Date drops the time of day, so the stored value is midnight of the local
                ' current day.
                Completed = System.DateTime.Now.Date
            Else
                Completed = Nothing
            End If
            RaisePropertyChanged("Completed_IsChecked")
            RaisePropertyChanged("Completed_Visible")
            PropertyModified("Completed_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The View-mode rule mirrors CampaignStage: the field is hidden when no completion date is
    ''' set.
    ''' </summary>
    Public ReadOnly Property Completed_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("Completed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check visibility
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Completed.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Completed_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("Completed")
            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("Completed_ToolTip", "Enter Completed")
            End If
            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable identifier of the activity itself; the setter accepts any value and always runs
    ''' the modification steps.
    ''' </summary>
    <VSEditor("tblContactActivity", "ContactActivity")>
    Public Property ContactActivity As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.ContactActivity
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                Dim OldValue = ItemModel.ContactActivity
                If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then
                    RaisePropertyChanged("ContactActivity")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ContactActivity", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactActivity", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The inner Select on ViewMode has no statements in its cases, so with Notspecified this field
    ''' is shown in every mode. Only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check visibility
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactActivity_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("ContactActivity")
            If _ToolTip = "" Then
                _ToolTip = XperiosLanguage.GetLanguageString("ContactActivity_ToolTip", "Enter Contact Activity")
            End If
            Return _ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for the stored type. A user-supplied formatted value wins; otherwise the
    ''' integer is matched against the enum members and mapped to fixed English text that does not
    ''' pass through XperiosLanguage. A value that matches no listed member, or a missing type,
    ''' falls to Case Else and yields "".
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("ContactActivityType", _Value) Then
                ' ContactActivityType is Integer?, so each Case compares a nullable. When the type
                ' is Nothing, no comparison is True and Case Else is reached.
                Select Case Me.ContactActivityType
                    Case ContactActivityModel.ContactActivityTypeEnum.All
                        _Value = "All"
                    Case ContactActivityModel.ContactActivityTypeEnum.Note
                        _Value = "Note"
                    Case ContactActivityModel.ContactActivityTypeEnum.Task
                        _Value = "Task"
                    Case ContactActivityModel.ContactActivityTypeEnum.MessageWithEmailNotification
                        _Value = "Message With Email Notification"
                    Case ContactActivityModel.ContactActivityTypeEnum.MessageWithEmailAndSMSNotification
                        _Value = "Message With Email and SMS Notification"
                    Case ContactActivityModel.ContactActivityTypeEnum.PhoneCall
                        _Value = "PhoneCall"
                    Case ContactActivityModel.ContactActivityTypeEnum.PhoneCallReceived
                        _Value = "PhoneCall Received"
                    Case ContactActivityModel.ContactActivityTypeEnum.EmailSent
                        _Value = "Email Sent"
                    Case ContactActivityModel.ContactActivityTypeEnum.EmailReceived
                        _Value = "Email Received"
                    Case ContactActivityModel.ContactActivityTypeEnum.TextSent
                        _Value = "Text sent"
                    Case ContactActivityModel.ContactActivityTypeEnum.TextReceived
                        _Value = "Text Received"
                    Case ContactActivityModel.ContactActivityTypeEnum.LetterSent
                        _Value = "Letter Sent"
                    Case ContactActivityModel.ContactActivityTypeEnum.LetterReceived
                        _Value = "Letter Received"
                    Case Else
                        _Value = ""
                End Select
            End If
            Return _Value
        End Get
    End Property

    <VSEditor("tblContactActivity", "ContactActivityType")>
    Public Property ContactActivityType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.ContactActivityType
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Nothing is ignored, so once set the type cannot be cleared through this property.
            ' Only a value with HasValue reaches the model, unwrapped by value.Value.
            If value.HasValue Then
                If Not ItemModel Is Nothing Then
                    ' Kept as Integer? so PropertyModified receives Nothing as the old value when
                    ' the model had no type yet.
                    Dim OldValue As Integer? = ItemModel.ContactActivityType
                    If ChangePropertyValue(ItemModel.ContactActivityType, value.Value, "ContactActivityType") Then
                        RaisePropertyChanged("ContactActivityType")
                        ' The formatted text depends on the type, so its binding is told to
                        ' refresh together with the value.
                        RaisePropertyChanged("ContactActivityType_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ContactActivityType", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactActivityType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactActivityType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In View mode the type is hidden when it equals the All member. In other modes, or when the
    ''' user hook answers Notspecified, it is shown.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check visibility
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' With no type stored, the nullable comparison yields Nothing, which If
                        ' treats as False. A missing type therefore stays visible in View mode.
                        If Me.ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.All Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility flags, one per enum member, let the user hook hide individual choices.
    ''' Each follows the same rule: Hide gives False, Show or Notspecified gives True, and any other
    ''' answer gives False. Unlike the field-level flags, these ignore ViewMode and the current
    ''' value.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_All_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_All")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the All option; the hook key is the property name with the member name
    ''' appended.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Note_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_Note")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Task option visibility; it is shown unless the user hook returns Hide or an unrecognised
    ''' visibility value.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Task_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_Task")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key spells out the full member name, so hook code must use exactly
    ''' ContactActivityType_MessageWithEmailNotification.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_MessageWithEmailNotification_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_MessageWithEmailNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Independent of the email-only option above: hiding one through the hook does not affect the
    ''' other.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_MessageWithEmailAndSMSNotification_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_MessageWithEmailAndSMSNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PhoneCall and PhoneCallReceived have separate hook keys, so each can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_PhoneCall_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_PhoneCall")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactActivityType_PhoneCallReceived_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_PhoneCallReceived")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like every per-option flag here, it decides visibility from the hook answer alone, without
    ''' looking at the mode or the stored type.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_EmailSent_Visible As Boolean
        Get
            ' Is this property selected for display
            Select Case UserCodeCheckVisibility("ContactActivityType_EmailSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
