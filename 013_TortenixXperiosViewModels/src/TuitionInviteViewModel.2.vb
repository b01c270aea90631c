' Exposes the tuition invite's hire remission, hire subsidy, invite, notification and processed
' dates, pupil first name, pupil ID and resource group to bound view controls. Each field has a
' value property with companion label, tooltip and visibility properties, and some also have
' formatted text and checkbox properties. Values come from fixed results in design mode, from
' ItemModel when it is loaded, and otherwise from LKTuitionInviteViewModel by column name. Writes
' go only to ItemModel and mark the model, this view model and, when attached, the parent
' collection as modified. Labels, tooltips, visibility and formatting consult user hooks first,
' then fall back to XperiosLanguage strings or built-in defaults.
Option Explicit On
Option Infer Off
Option Strict Off
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.TortenixCoreEnums
Imports System.Diagnostics.CodeAnalysis
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Field Storage variables"
    ''' <summary>
    ''' The user hook's tooltip is used unless it is empty; under VB string comparison Nothing also
    ''' equals "", so both fall back to the "HireDiscountDsc_ToolTip" language key with an English
    ''' default.
    ''' </summary>
    ReadOnly Property HireDiscountDsc_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("HireDiscountDsc")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("HireDiscountDsc_ToolTip", "Enter Hire Discount")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for HireRemission "
    ''' <summary>
    ''' Provides access to the HireRemission in the view form
    ''' </summary>
    ''' <value>The remission applied to the hire</value>
    ''' <returns>The remission as a Guid</returns>
    <VSEditor("tblTuitionInvite", "HireRemission")>
    Public Property HireRemission() As System.Nullable(Of Guid)
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid so the designer can render the control without
                ' reading ItemModel or the lite view model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    ' With a full model loaded, the stored nullable is passed through, so an unset
                    ' remission reads as Nothing.
                    If (ItemModel.HireRemission.HasValue) Then
                        Return ItemModel.HireRemission
                    Else
                        Return Nothing
                    End If
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        ' With neither a full model nor a lite view model available, the field
                        ' reads as empty.
                        Return Nothing
                    Else
                        ' The lite view model is read by column name, so the string must match the
                        ' "HireRemission" column that the VSEditor attribute names.
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Nullable(Of Guid))("HireRemission")
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Only a loaded ItemModel can be written. On a lite-only view model the assignment is
            ' dropped with no notification and no modified flag.
            If (Not (ItemModel) Is Nothing) Then
                ' The prior value is captured before ChangePropertyValue runs so that
                ' PropertyModified receives the value as it was before the edit.
                Dim oOriginalValue As Nullable(Of Guid) = ItemModel.HireRemission
                ' Notifications fire only when ChangePropertyValue returns True. _Visible is
                ' re-raised because in View mode visibility depends on whether a remission is set,
                ' and _RemissionLK is re-raised so the lookup control rereads it.
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.HireRemission, value, "HireRemission") Then
                    RaisePropertyChanged("HireRemission")
                    RaisePropertyChanged("HireRemission_Visible")
                    RaisePropertyChanged("HireRemission_RemissionLK")
                End If
                ' These flags are set whether or not ChangePropertyValue returned True, so
                ' assigning the current value again still marks the record and view model as
                ' modified.
                ItemModel.MarkAsModified()
                ' The parent collection is touched only while Attached, which keeps a detached
                ' view model's edits from flagging a collection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("HireRemission", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control HireRemission
    ''' </Summary>
    ReadOnly Property HireRemission_Label As String
        Get
            Dim strLabel As String = ""
            ' A label from user code takes precedence. Otherwise the language lookup for key
            ' "HireRemission" is used, falling back to "Hire Remission".
            If Not UserGetLabelDsc("HireRemission", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Handles the View Control Checkbox to denote if dependant control is populated
    ''' Setting the value will populate the default LK value
    ''' </summary>
    Property HireRemission_IsChecked() As Boolean
        Get
            Return Me.HireRemission.HasValue
        End Get
        Set(value As Boolean)
            ' The checkbox state before the edit is kept for PropertyModified, because the
            ' branches below may or may not change it.
            Dim vOriginalValue As Boolean = Me.HireRemission.HasValue
            If value = False Then
                Dim oValue As System.Nullable(Of Guid)
                ' Unchecking clears the field through the HireRemission setter, which raises its
                ' own value and visibility notifications and marks the record modified.
                Me.HireRemission = oValue
            Else
                ' When there are no remissions to choose from, a message is shown and the value
                ' stays empty. The IsChecked notification below then makes the checkbox reread
                ' HasValue as False, so it unticks.
                If AvailableRemissionLK Is Nothing OrElse AvailableRemissionLK.Count = 0 Then
                    DisplayMessage("Select " & Me.HireRemission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' Ticking picks the first entry of AvailableRemissionLK as the default
                    ' selection, assigned through the lookup property rather than through
                    ' HireRemission directly.
                    Me.HireRemission_RemissionLK = AvailableRemissionLK(0)
                    RaisePropertyChanged("HireRemission_RemissionLK")
                End If
            End If
            ' These notifications are raised on every path, including the empty-lookup path, so
            ' the bound checkbox and visibility always re-sync with the actual value.
            RaisePropertyChanged("HireRemission_IsChecked")
            RaisePropertyChanged("HireRemission_Visible")
            PropertyModified("HireRemission_IsChecked", vOriginalValue, True)
        End Set
    End Property
    ReadOnly Property HireRemission_Visible As Boolean
        Get
            ' User code can force Show or Hide. Only when it returns Notspecified does the view
            ' mode decide.
            Select Case UserCodeCheckVisibility("HireRemission")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    ' In View mode an unset remission is hidden; for example, with no remission
                    ' chosen the field returns False. Every other view mode returns True, so an
                    ' empty field is still offered for editing.
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            If Not Me.HireRemission.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled ones hides the
                ' control.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property HireRemission_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("HireRemission")
            ' Falls back to the "HireRemission_ToolTip" language key, with "Enter Hire Remission"
            ' as the default when neither user code nor the language table supplies text.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("HireRemission_ToolTip", "Enter Hire Remission")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for HireSubsidy "
    ''' <summary>
    ''' Provides access to the HireSubsidy in the view form
    ''' </summary>
    ''' <value>The subsidy applied to the hire</value>
    ''' <returns>The subsidy as a Guid</returns>
    <VSEditor("tblTuitionInvite", "HireSubsidy")>
    Public Property HireSubsidy() As System.Nullable(Of Guid)
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    ' The stored nullable is returned as is; an unset subsidy yields Nothing
                    ' rather than a default Guid.
                    If (ItemModel.HireSubsidy.HasValue) Then
                        Return ItemModel.HireSubsidy
                    Else
                        Return Nothing
                    End If
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' Lite records are read by the "HireSubsidy" column name through GetValue,
                        ' typed as Nullable(Of Guid) so a missing value stays empty.
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Nullable(Of Guid))("HireSubsidy")
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Writes need the full model. A lite-only view model ignores the assignment entirely.
            If (Not (ItemModel) Is Nothing) Then
                Dim oOriginalValue As Nullable(Of Guid) = ItemModel.HireSubsidy
                ' _SubsidyLK is re-raised with the value so the lookup selection follows the
                ' stored ID, and _Visible because View-mode visibility depends on HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.HireSubsidy, value, "HireSubsidy") Then
                    RaisePropertyChanged("HireSubsidy")
                    RaisePropertyChanged("HireSubsidy_Visible")
                    RaisePropertyChanged("HireSubsidy_SubsidyLK")
                End If
                ' The record, the view model and, when attached, the parent collection are flagged
                ' even when ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("HireSubsidy", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control HireSubsidy
    ''' </Summary>
    ReadOnly Property HireSubsidy_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("HireSubsidy", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("HireSubsidy", "Hire Subsidy")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Handles the View Control Checkbox to denote if dependant control is populated
    ''' Setting the value will populate the default LK value
    ''' </summary>
    Property HireSubsidy_IsChecked() As Boolean
        Get
            Return Me.HireSubsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim vOriginalValue As Boolean = Me.HireSubsidy.HasValue
            If value = False Then
                Dim oValue As System.Nullable(Of Guid)
                ' An uninitialised Nullable(Of Guid) has no value, so this assignment clears the
                ' subsidy through the normal setter path.
                Me.HireSubsidy = oValue
            Else
                ' An empty or missing subsidy list blocks ticking. The message title is built from
                ' HireSubsidy_Label, so it follows any user-defined or translated label.
                If AvailableSubsidyLK Is Nothing OrElse AvailableSubsidyLK.Count = 0 Then
                    DisplayMessage("Select " & Me.HireSubsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
                Else
                    ' The first available subsidy becomes the default selection when the box is
                    ' ticked.
                    Me.HireSubsidy_SubsidyLK = AvailableSubsidyLK(0)
                    RaisePropertyChanged("HireSubsidy_SubsidyLK")
                End If
            End If
            RaisePropertyChanged("HireSubsidy_IsChecked")
            RaisePropertyChanged("HireSubsidy_Visible")
            ' PropertyModified is called with the pre-edit checkbox state even when the
            ' empty-lookup path left the value unchanged.
            PropertyModified("HireSubsidy_IsChecked", vOriginalValue, True)
        End Set
    End Property
    ReadOnly Property HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    ' View mode hides an unset subsidy; other modes always show it so it can be
                    ' filled in.
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            If Not Me.HireSubsidy.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property HireSubsidy_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("HireSubsidy")
            ' Uses the user-defined tooltip if non-empty, else the "HireSubsidy_ToolTip" language
            ' string defaulting to "Enter Hire Subsidy".
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("HireSubsidy_ToolTip", "Enter Hire Subsidy")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for InviteDate"
    Public ReadOnly Property InviteDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' Without a user format, the date is formatted as a two-digit day, abbreviated month
            ' name and two-digit year, using CurrentUICulture, so month names follow the UI
            ' language rather than the formatting culture.
            If Not UserGetFormattedValue("InviteDate", strValue) Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InviteDate)
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Provides access to the InviteDate in the view form
    ''' </summary>
    ''' <value>The date invite was sent</value>
    ''' <returns>The date as a Date</returns>
    <VSEditor("tblTuitionInvite", "InviteDate")>
    Public Property InviteDate() As Date
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed date so the control shows sample content.
                Return CDate("01-Jan-2000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    ' InviteDate is not nullable, so the model value is returned directly with no
                    ' HasValue check.
                    Return ItemModel.InviteDate
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        ' Returning Nothing from a Date getter yields Date's default value, which
                        ' InviteDate_Visible treats as unset.
                        Return Nothing
                    Else
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Date)("InviteDate")
                    End If
                End If
            End If
        End Get
        Set(value As Date)
            If (Not (ItemModel) Is Nothing) Then
                Dim oOriginalValue As Date = ItemModel.InviteDate
                ' A changed date re-raises the formatted text. No visibility notification is
                ' raised here, unlike the nullable fields.
                If ChangePropertyValue(Of Date)(ItemModel.InviteDate, value, "InviteDate") Then
                    RaisePropertyChanged("InviteDate")
                    RaisePropertyChanged("InviteDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("InviteDate", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control InviteDate
    ''' </Summary>
    ReadOnly Property InviteDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("InviteDate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return strLabel
        End Get
    End Property
    ReadOnly Property InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteDate")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            ' Comparing a Date to Nothing compares against the default Date, so a
                            ' view model with no data is hidden in View mode.
                            If Me.InviteDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property InviteDate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("InviteDate")
            ' Tooltip text comes from user code, else the "InviteDate_ToolTip" language string,
            ' with "Enter Invite Date" as the default.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("InviteDate_ToolTip", "Enter Invite Date")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for NotificationDate"
    Public ReadOnly Property NotificationDate_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("NotificationDate", strValue) Then
                ' When there is no date and no user format, the result stays the empty string
                ' rather than a formatted default date.
                If Me.NotificationDate.HasValue Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NotificationDate)
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Provides access to the NotificationDate in the view form
    ''' </summary>
    ''' <value>The date invite was sent</value>
    ''' <returns>The date as a Date</returns>
    <VSEditor("tblTuitionInvite", "NotificationDate")>
    Public Property NotificationDate() As System.Nullable(Of Date)
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design mode supplies a fixed date, so the checkbox and formatted text render as
                ' populated.
                Return CDate("01-Jan-2000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    If (ItemModel.NotificationDate.HasValue) Then
                        Return ItemModel.NotificationDate
                    Else
                        Return Nothing
                    End If
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' Date and DateTime are the same type in VB, so reading the lite value as
                        ' Nullable(Of DateTime) matches this property's type.
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Nullable(Of DateTime))("NotificationDate")
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Date))
            If (Not (ItemModel) Is Nothing) Then
                Dim oOriginalValue As Nullable(Of DateTime) = ItemModel.NotificationDate
                ' Formatted text and visibility are re-raised because both depend on whether a
                ' notification date is present.
                If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.NotificationDate, value, "NotificationDate") Then
                    RaisePropertyChanged("NotificationDate")
                    RaisePropertyChanged("NotificationDate_Formatted")
                    RaisePropertyChanged("NotificationDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The pre-edit nullable date is reported, so a cleared field reports its old value
                ' and a newly set one reports Nothing.
                PropertyModified("NotificationDate", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control NotificationDate
    ''' </Summary>
    ReadOnly Property NotificationDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("NotificationDate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("NotificationDate", "Notification Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Handles the View Control Checkbox to denote if dependant control is populated
    ''' Setting the value will populate the default LK value
    ''' </summary>
    Property NotificationDate_IsChecked() As Boolean
        Get
            Return Me.NotificationDate.HasValue
        End Get
        Set(value As Boolean)
            Dim vOriginalValue As Boolean = Me.NotificationDate.HasValue
            If value = False Then
                Dim dtValue As System.Nullable(Of Date)
                ' Unchecking assigns an empty nullable, clearing the date through the setter.
                Me.NotificationDate = dtValue
            Else
                ' Ticking stamps today's local date with the time part zeroed; unlike the lookup
                ' checkboxes, it needs no list of choices and always succeeds.
                Me.NotificationDate = System.DateTime.Now.Date
            End If
            RaisePropertyChanged("NotificationDate_IsChecked")
            RaisePropertyChanged("NotificationDate_Visible")
            PropertyModified("NotificationDate_IsChecked", vOriginalValue, True)
        End Set
    End Property
    ReadOnly Property NotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NotificationDate")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            ' In View mode an absent notification date hides the control; any
                            ' other mode shows it.
                            If Not Me.NotificationDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property NotificationDate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("NotificationDate")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("NotificationDate_ToolTip", "Enter Notification Date")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for ProcessedDate"
    Public ReadOnly Property ProcessedDate_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("ProcessedDate", strValue) Then
                ' The formatted text is empty when no processed date is set, unless a user format
                ' hook supplies one.
                If Me.ProcessedDate.HasValue Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProcessedDate)
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Provides access to the ProcessedDate in the view form
    ''' </summary>
    ''' <value>The date invite was sent</value>
    ''' <returns>The date as a Date</returns>
    <VSEditor("tblTuitionInvite", "ProcessedDate")>
    Public Property ProcessedDate() As System.Nullable(Of Date)
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    If (ItemModel.ProcessedDate.HasValue) Then
                        Return ItemModel.ProcessedDate
                    Else
                        Return Nothing
                    End If
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' Lite data is read by column name "ProcessedDate" as a nullable date, so
                        ' a missing value stays Nothing.
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Nullable(Of DateTime))("ProcessedDate")
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Date))
            If (Not (ItemModel) Is Nothing) Then
                Dim oOriginalValue As Nullable(Of DateTime) = ItemModel.ProcessedDate
                ' Formatted text and visibility notifications fire only when ChangePropertyValue
                ' reports a change.
                If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.ProcessedDate, value, "ProcessedDate") Then
                    RaisePropertyChanged("ProcessedDate")
                    RaisePropertyChanged("ProcessedDate_Formatted")
                    RaisePropertyChanged("ProcessedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The captured pre-edit value lets PropertyModified compare old and new, even
                ' though ItemModel already holds the new value.
                PropertyModified("ProcessedDate", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control ProcessedDate
    ''' </Summary>
    ReadOnly Property ProcessedDate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ProcessedDate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProcessedDate", "Processed Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Handles the View Control Checkbox to denote if dependant control is populated
    ''' Setting the value will populate the default LK value
    ''' </summary>
    Property ProcessedDate_IsChecked() As Boolean
        Get
            Return Me.ProcessedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim vOriginalValue As Boolean = Me.ProcessedDate.HasValue
            If value = False Then
                Dim dtValue As System.Nullable(Of Date)
                Me.ProcessedDate = dtValue
            Else
                ' Checking the box sets the processed date to today's local date at midnight,
                ' replacing any earlier value only if it was empty.
                Me.ProcessedDate = System.DateTime.Now.Date
            End If
            RaisePropertyChanged("ProcessedDate_IsChecked")
            RaisePropertyChanged("ProcessedDate_Visible")
            PropertyModified("ProcessedDate_IsChecked", vOriginalValue, True)
        End Set
    End Property
    ReadOnly Property ProcessedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProcessedDate")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            ' View mode hides the field while ProcessedDate has no value.
                            If Not Me.ProcessedDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ProcessedDate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ProcessedDate")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ProcessedDate_ToolTip", "Enter Processed Date")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for PupilFirstName"
    ''' <Summary>
    ''' Provides the value of PupilFirstName
    ''' </Summary>
    ''' <value>The pupils first name</value>
    ''' <returns>The name as a value</returns>
    <VSEditor("tblTuitionInvite", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a literal marker string in the text box.
                Return "(PupilFirstName Value)"
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    ' The stored string is returned unchanged, so it may be Nothing or empty
                    ' depending on the model.
                    Return ItemModel.PupilFirstName
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        Return Nothing
                    Else
                        Return Me.LKTuitionInviteViewModel.GetValue(Of String)("PupilFirstName")
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, with no notification and no modified flag,
            ' so the name can only be blanked by assigning an empty string.
            If (Not (value) Is Nothing) Then
                If (Not (ItemModel) Is Nothing) Then
                    Dim oOriginalValue As String = ItemModel.PupilFirstName
                    ' Only the value itself is re-notified. PupilFirstName_Visible is not raised
                    ' here, even though View-mode visibility depends on the text.
                    If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        RaisePropertyChanged("PupilFirstName")
                    End If
                    ItemModel.MarkAsModified()
                    ' As with the other fields, the parent collection is flagged only when this
                    ' view model is Attached.
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("PupilFirstName", oOriginalValue, True)
                End If
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control PupilFirstName
    ''' </Summary>
    ReadOnly Property PupilFirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilFirstName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return strLabel
        End Get
    End Property
    ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            ' VB treats Nothing and "" as equal in string comparison, so both a
                            ' missing name and an empty name hide the field in View mode.
                            If Me.PupilFirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("PupilFirstName")
            ' Falls back to the "PupilFirstName_ToolTip" language string with "Enter Pupil First
            ' Name" as the default.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for PupilID "
    ''' <summary>
    ''' Provides access to the PupilID in the view form
    ''' </summary>
    ''' <value>The pupil invited</value>
    ''' <returns>The pupil as a Guid</returns>
    <VSEditor("tblTuitionInvite", "PupilID")>
    Public Property PupilID() As System.Nullable(Of Guid)
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    ' An unset pupil reads as Nothing, which drives PupilID_IsChecked and
                    ' PupilID_Visible.
                    If (ItemModel.PupilID.HasValue) Then
                        Return ItemModel.PupilID
                    Else
                        Return Nothing
                    End If
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' Lite records supply the pupil by the "PupilID" column name.
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Nullable(Of Guid))("PupilID")
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Without a full ItemModel the assignment does nothing, so pupil changes require a
            ' loaded record.
            If (Not (ItemModel) Is Nothing) Then
                Dim oOriginalValue As Nullable(Of Guid) = ItemModel.PupilID
                ' PupilID_PupilLK is re-notified so that any control bound to it reads it again.
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilLK")
                End If
                ' The modified flags are set after the conditional notifications, so they apply
                ' even when the value did not change.
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PupilID", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control PupilID
    ''' </Summary>
    ReadOnly Property PupilID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Handles the View Control Checkbox to denote if dependant control is populated
    ''' </summary>
    Property PupilID_IsChecked() As Boolean
        Get
            Return Me.PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim vOriginalValue As Boolean = Me.PupilID.HasValue
            ' Only unchecking changes the value. Ticking sets nothing, so with no pupil chosen the
            ' box rereads HasValue as False after the notification below and stays unticked.
            If value = False Then
                Dim oValue As System.Nullable(Of Guid)
                Me.PupilID = oValue
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            ' The pre-edit checkbox state is reported even when ticking left PupilID unchanged.
            PropertyModified("PupilID_IsChecked", vOriginalValue, True)
        End Set
    End Property
    ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            ' In View mode the pupil control is hidden when no pupil is set.
                            If Not Me.PupilID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property PupilID_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("PupilID")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Field Maps for ResourceGroup "
    ''' <summary>
    ''' Provides access to the ResourceGroup in the view form
    ''' </summary>
    ''' <value>The resource group of the invite</value>
    ''' <returns>The resource group as a Guid</returns>
    <VSEditor("tblTuitionInvite", "ResourceGroup")>
    Public Property ResourceGroup() As System.Nullable(Of Guid)
        Get
            ' If in Design Mode
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' If in RunTime Mode
            Else
                ' If Attached to Data
                If (Not ItemModel Is Nothing) Then
                    ' An unset resource group reads as Nothing, which the checkbox and visibility
                    ' properties rely on.
                    If (ItemModel.ResourceGroup.HasValue) Then
                        Return ItemModel.ResourceGroup
                    Else
                        Return Nothing
                    End If
                Else
                    'Not Attached, should be Lite
                    If Me.LKTuitionInviteViewModel Is Nothing Then
                        Return Nothing
                    Else
                        ' Without a full model, the resource group comes from the lite view
                        ' model's "ResourceGroup" column.
                        Return Me.LKTuitionInviteViewModel.GetValue(Of Nullable(Of Guid))("ResourceGroup")
                    End If
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            If (Not (ItemModel) Is Nothing) Then
                Dim oOriginalValue As Nullable(Of Guid) = ItemModel.ResourceGroup
                ' _ResourceGroupLK is re-raised with the value so the lookup selection tracks the
                ' stored ID, and _Visible because View-mode visibility depends on HasValue.
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_Visible")
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified receives the resource group captured before ChangePropertyValue
                ' replaced it.
                PropertyModified("ResourceGroup", oOriginalValue, True)
            End If
        End Set
    End Property
    ''' <Summary>
    ''' Provides Descriptor for the control ResourceGroup
    ''' </Summary>
    ReadOnly Property ResourceGroup_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Handles the View Control Checkbox to denote if dependant control is populated
    ''' Setting the value will populate the default LK value
    ''' </summary>
    Property ResourceGroup_IsChecked() As Boolean
        Get
            Return Me.ResourceGroup.HasValue
        End Get
        Set(value As Boolean)
            Dim vOriginalValue As Boolean = Me.ResourceGroup.HasValue
            If value = False Then
                Dim oValue As System.Nullable(Of Guid)
                Me.ResourceGroup = oValue
            Else
                ' With no resource groups defined, ticking shows a message titled from
                ' ResourceGroup_Label and leaves the value empty; the checkbox then reverts via
                ' the IsChecked notification.
                If AvailableResourceGroupLK Is Nothing OrElse AvailableResourceGroupLK.Count = 0 Then
                    DisplayMessage("Select " & Me.ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
                Else
                    ' The first available resource group becomes the default selection when the
                    ' box is ticked.
                    Me.ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
            End If
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            ' PropertyModified is called on every path, with the checkbox state as it was before
            ' the change.
            PropertyModified("ResourceGroup_IsChecked", vOriginalValue, True)
        End Set
    End Property
    ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Is = ViewModeEnum.View
                            ' View mode hides an empty resource group; in any other mode the
                            ' control is shown.
                            If Not Me.ResourceGroup.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ResourceGroup")
            ' Falls back to the "ResourceGroup_ToolTip" language string, defaulting to "Enter
            ' Resource Group".
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            Return strToolTip
        End Get
    End Property
#End Region
End Class
