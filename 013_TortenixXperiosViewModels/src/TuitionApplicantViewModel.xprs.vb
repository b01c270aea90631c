' Exposes applicant fields to a bound form, each as a group of properties: the value itself plus a
' label, a visibility flag, a tooltip, and for some fields a check-box flag or a formatted date.
' Value getters read from one of three places in a fixed order: design-mode placeholders, then the
' attached ItemModel, then LKTuitionApplicantViewModel by field name. Setters write only through
' ItemModel, raise change notifications for the dependent display properties, and then mark the
' item, its collection and this view model as modified. Label, visibility, format and tooltip each
' call a user hook first and fall back to a built-in default only when that hook gives no answer.
Option Infer On
Imports System.ComponentModel
Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.VSEditor
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel

#Region "Property: InterestSource"

    ''' <summary>
    ''' Nullable lookup key. The getter checks sources in priority order so that a designer, a bound
    ''' record and a view with only LKTuitionApplicantViewModel all get a value. With no source at
    ''' all it returns Nothing.
    ''' </summary>
    Public Overrides Property InterestSource As Guid?
        Get
            ' Design mode returns a fixed placeholder so the designer can render without loading
            ' data.
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Both branches give the same result as returning ItemModel.InterestSource
                ' directly, because an empty Guid? is Nothing.
                If Me.ItemModel.InterestSource.HasValue = True Then
                    Return Me.ItemModel.InterestSource
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                ' The value is fetched by its string field name, so renaming the field here
                ' without changing that name breaks this path.
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' With no ItemModel the assignment is silently dropped, even when the getter is
            ' reading from LKTuitionApplicantViewModel.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so that PropertyModified receives the
                ' old value rather than the new one.
                Dim originalValue As Guid? = Me.ItemModel.InterestSource
                ' Notifications go out only when ChangePropertyValue reports a change. Visible and
                ' the lookup property are raised as well because both are derived from this value.
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.InterestSource, Value, “InterestSource”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.InterestSource))
                    Me.RaisePropertyChanged(NameOf(InterestSource_Visible))
                    Me.RaisePropertyChanged(NameOf(InterestSource_InterestSourceLK))
                End If
                ' The item, its parent collection (only when Attached) and this view model are
                ' flagged modified on every assignment that reaches this point, whether or not
                ' ChangePropertyValue reported a change.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is only touched when Attached is True, so a detached view model
                ' can be edited without a collection.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)(NameOf(TuitionApplicantViewModel.InterestSource), originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the user label when UserGetLabelDsc returns True and has written it into response.
    ''' Otherwise falls back to the language string for the field key, with the English text as its
    ''' default.
    ''' </summary>
    Public Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“InterestSource”, response) = False Then
                response = XperiosLanguage.GetLanguageString(“InterestSource”, “Interest Source”)
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Reads True exactly when a key is set. Checking the box picks the first available lookup
    ''' entry rather than leaving the field empty.
    ''' </summary>
    Public Overrides Property InterestSource_IsChecked As Boolean
        Get
            Return InterestSource.HasValue
        End Get
        Set
            ' The prior checked state is recorded for PropertyModified before the value is
            ' touched.
            Dim originalValue As Boolean = InterestSource.HasValue
            ' Unchecking clears the key through the InterestSource setter, which raises its own
            ' notifications and dirty flags.
            If Value = False Then
                InterestSource = Nothing
            Else
                ' - If there are NO items in the List, then just display a warning to the user and return
                ' - Also, the user should define at least one item in the list in order to be (Checked)
                If AvailableInterestSourceLK.Count = 0 Then
                    ' An empty list leaves nothing to select, so the user gets a message instead
                    ' of the box being checked.
                    DisplayMessage("Select " & Me.InterestSource_Label, "No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
                    ' Leaves the setter before any notification or PropertyModified call. The
                    ' getter still reports False because no key was set, so a bound check box
                    ' returns to unchecked when it is refreshed.
                    Exit Property
                Else
                    ' The first entry of AvailableInterestSourceLK becomes the selection, so the
                    ' order of that list decides the default.
                    InterestSource_InterestSourceLK = AvailableInterestSourceLK.First
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.InterestSource_InterestSourceLK))
                End If
            End If
            Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.InterestSource_IsChecked))
            Me.RaisePropertyChanged(NameOf(InterestSource_Visible))
            ' Records the check-box change with its prior state, separately from the change
            ' recorded by the value setter.
            PropertyModified(Of Boolean)(NameOf(InterestSource_IsChecked), originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' A user rule that returns True or False wins outright. Otherwise the field is hidden only in
    ''' Read mode and only when it has no value, so an empty field stays visible while editing.
    ''' </summary>
    Public Overrides ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(“InterestSource”)
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If InterestSource.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            ' Returns the user-defined tooltip when there is one. This field has no built-in
            ' fallback text.
            Dim response As String = MyBase.UserDefinedToolTip(“InterestSource”)
            If response = "" Then
                response = “”
            End If
            Return response
        End Get
    End Property

#End Region

#Region "Property: IsChild"

#End Region

#Region "Property: IsHandover"

#End Region

#Region "Property: IsLeadGuardianAPrimaryCarer"

#End Region

#Region "Property: IsLeadGuardianPrimary"

#End Region

#Region "Property: IsLeadGuardianSecondary"

#End Region

#Region "Property: LastConnectionRequest"

    ''' <summary>
    ''' Display text for the date. If UserGetFormattedValue returns False, it uses the pattern
    ''' dd-MMM-yy with month names from the current UI culture, giving a two-digit day, an
    ''' abbreviated month and a two-digit year. With no date it returns an empty string.
    ''' </summary>
    Public ReadOnly Property LastConnectionRequest_Formatted As String
        Get
            Dim response As String = ""
            If Me.UserGetFormattedValue(“LastConnectionRequest”, response) = False Then
               ' The formatting culture is taken from the current thread's UI culture, so the
               ' month abbreviation follows the user's interface language rather than the data.
               If Me.LastConnectionRequest.HasValue = True Then response = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastConnectionRequest) 
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Declared here rather than overridden, and tagged with VSEditor using a table name and a
    ''' field name. It follows the same read order and write rules as the other value properties.
    ''' </summary>
    <VSEditor(“tblTuitionApplicant”, “LastConnectionRequest”)> _
    Public Property LastConnectionRequest As Date?
        Get
            ' Design mode returns a fixed placeholder date so the designer has something to
            ' display.
            If Bootstrapper.IsDesignMode() Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LastConnectionRequest.HasValue = True Then
                    Return Me.ItemModel.LastConnectionRequest
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Date?)("LastConnectionRequest")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Besides the value itself, the setter raises notifications for _Formatted and
            ' _Visible, because both are computed from this date.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Date? = Me.ItemModel.LastConnectionRequest
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LastConnectionRequest, Value, “LastConnectionRequest”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LastConnectionRequest))
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LastConnectionRequest_Formatted))
                    Me.RaisePropertyChanged(NameOf(LastConnectionRequest_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)(NameOf(TuitionApplicantViewModel.LastConnectionRequest), originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastConnectionRequest_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“LastConnectionRequest”, response) = False Then
                response = XperiosLanguage.GetLanguageString(“LastConnectionRequest”, “Last Connection Request”)
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Reads True exactly when a date is set. Checking the box stamps today's date with no time
    ''' part, and unchecking clears it.
    ''' </summary>
    Public Property LastConnectionRequest_IsChecked As Boolean
        Get
            Return LastConnectionRequest.HasValue
        End Get
        Set
            Dim originalValue As Boolean = LastConnectionRequest.HasValue
            ' IIf evaluates both branches and returns Object, which is then converted to Date?, so
            ' a Nothing result clears the date. Checking a box that is already checked overwrites
            ' the stored date with today.
            LastConnectionRequest = IIf(Value = True, DateTime.Now.Date, Nothing)
            Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LastConnectionRequest_IsChecked))
            Me.RaisePropertyChanged(NameOf(LastConnectionRequest_Visible))
            PropertyModified(Of Boolean)(NameOf(LastConnectionRequest_IsChecked), originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Same rule as the other visibility properties: a user rule decides first, and otherwise the
    ''' field is hidden only in Read mode when no date is set.
    ''' </summary>
    Public ReadOnly Property LastConnectionRequest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(“LastConnectionRequest”)
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If LastConnectionRequest.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the user tooltip when one is defined. Otherwise falls back to a language string with
    ''' English default text.
    ''' </summary>
    Public ReadOnly Property LastConnectionRequest_ToolTip As String
        Get
            Dim response As String = MyBase.UserDefinedToolTip(“LastConnectionRequest”)
            If response = "" Then
                response = XperiosLanguage.GetLanguageString("LastConnectionRequest_ToolTip", "Date of last email to Parent/Guardian requesting connection - Used when no PupilID")
            End If
            Return response
        End Get
    End Property

#End Region

#Region "Property: LeaveReason"

    ''' <summary>
    ''' Nullable lookup key for the leave reason. It follows the same read order and ItemModel-only
    ''' write path as InterestSource.
    ''' </summary>
    Public Overrides Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LeaveReason.HasValue = True Then
                    Return Me.ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A change also raises notifications for LeaveReason_Visible and
            ' LeaveReason_LeaveReasonLK, which both depend on the key.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = Me.ItemModel.LeaveReason
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.LeaveReason, Value, “LeaveReason”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveReason))
                    Me.RaisePropertyChanged(NameOf(LeaveReason_Visible))
                    Me.RaisePropertyChanged(NameOf(LeaveReason_LeaveReasonLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)(NameOf(TuitionApplicantViewModel.LeaveReason), originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“LeaveReason”, response) = False Then
                response = XperiosLanguage.GetLanguageString(“LeaveReason”, “Leave Reason”)
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of LeaveReason. Unchecking clears it; checking selects the first entry of
    ''' AvailableLeaveReasonLK.
    ''' </summary>
    Public Overrides Property LeaveReason_IsChecked As Boolean
        Get
            Return LeaveReason.HasValue
        End Get
        Set
            Dim originalValue As Boolean = LeaveReason.HasValue
            If Value = False Then
                LeaveReason = Nothing
            Else
                ' - If there are NO items in the List, then just display a warning to the user and return
                ' - Also, the user should define at least one item in the list in order to be (Checked)
                If AvailableLeaveReasonLK.Count = 0 Then
                    ' With no reasons available, the user sees the message and the setter exits
                    ' before any notification or modification record.
                    DisplayMessage("Select " & Me.LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
                    Exit Property
                Else
                    ' List order decides which reason is preselected when the box is checked.
                    LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK.First
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveReason_LeaveReasonLK))
                End If
            End If
            Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveReason_IsChecked))
            Me.RaisePropertyChanged(NameOf(LeaveReason_Visible))
            PropertyModified(Of Boolean)(NameOf(LeaveReason_IsChecked), originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Hidden in Read mode when no reason is set, unless UserCodeCheckVisibility returns an
    ''' explicit answer.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(“LeaveReason”)
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If LeaveReason.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim response As String = MyBase.UserDefinedToolTip(“LeaveReason”)
            If response = "" Then
                response = “”
            End If
            Return response
        End Get
    End Property

#End Region

#Region "Property: LeaveReasonInfo"

    ''' <summary>
    ''' Free-text field read in the same priority order as the other values. In design mode it
    ''' returns a visible placeholder string.
    ''' </summary>
    Public Overrides Property LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return “(LeaveReasonInfo Value)”
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LeaveReasonInfo
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning Nothing is ignored entirely, so this setter cannot clear the text to
            ' Nothing. Assigning an empty string does go through.
            If Value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim originalValue As String = Me.ItemModel.LeaveReasonInfo
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.LeaveReasonInfo, Value, “LeaveReasonInfo”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveReasonInfo))
                End If

                ' These flags are set even when ChangePropertyValue reports no change, as with the
                ' other setters.
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)(NameOf(TuitionApplicantViewModel.LeaveReasonInfo), originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“LeaveReasonInfo”, response) = False Then
                response = XperiosLanguage.GetLanguageString(“LeaveReasonInfo”, “Leave Reason Info”)
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' In VB, comparing a Nothing string to "" gives True, so text that is either Nothing or empty
    ''' is hidden in Read mode. In Edit mode the field stays visible.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(“LeaveReasonInfo”)
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If LeaveReasonInfo = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim response As String = MyBase.UserDefinedToolTip(“LeaveReasonInfo”)
            If response = "" Then
                response = “”
            End If
            Return response
        End Get
    End Property

#End Region

#Region "Property: LeaveRequestDate"

    ''' <summary>
    ''' Formats LeaveRequestDate with the dd-MMM-yy pattern in the current UI culture unless
    ''' UserGetFormattedValue supplies the text. Returns an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim response As String = ""
            If Me.UserGetFormattedValue(“LeaveRequestDate”, response) = False Then
               If Me.LeaveRequestDate.HasValue = True Then response = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate) 
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, read and written through the same three-source getter and ItemModel-only
    ''' setter as the other dates.
    ''' </summary>
    Public Overrides Property LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode() Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LeaveRequestDate.HasValue = True Then
                    Return Me.ItemModel.LeaveRequestDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Date?)("LeaveRequestDate")
            Else
                Return Nothing
            End If
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Date? = Me.ItemModel.LeaveRequestDate
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LeaveRequestDate, Value, “LeaveRequestDate”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveRequestDate))
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveRequestDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(LeaveRequestDate_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)(NameOf(TuitionApplicantViewModel.LeaveRequestDate), originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“LeaveRequestDate”, response) = False Then
                response = XperiosLanguage.GetLanguageString(“LeaveRequestDate”, “Leave Request Date”)
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Checking the box sets LeaveRequestDate to today's date with no time part; unchecking sets it
    ''' to Nothing.
    ''' </summary>
    Public Overrides Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return LeaveRequestDate.HasValue
        End Get
        Set
            Dim originalValue As Boolean = LeaveRequestDate.HasValue
            ' This goes through the LeaveRequestDate setter, so its own notifications, dirty flags
            ' and PropertyModified call run before the check-box notifications below.
            LeaveRequestDate = IIf(Value = True, DateTime.Now.Date, Nothing)
            Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveRequestDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(LeaveRequestDate_Visible))
            PropertyModified(Of Boolean)(NameOf(LeaveRequestDate_IsChecked), originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Shown unless a user rule says otherwise or the form is in Read mode with no date set.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(“LeaveRequestDate”)
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If LeaveRequestDate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim response As String = MyBase.UserDefinedToolTip(“LeaveRequestDate”)
            If response = "" Then
                response = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "The date they want to finish the activity")
            End If
            Return response
        End Get
    End Property

#End Region

#Region "Property: LeaveRequestInfo"

    ''' <summary>
    ''' Free text. Reads follow the usual priority order, and the setter ignores Nothing just as
    ''' LeaveReasonInfo does.
    ''' </summary>
    Public Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return “(LeaveRequestInfo Value)”
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LeaveRequestInfo
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Both a non-Nothing value and an attached ItemModel are required, otherwise the
            ' assignment does nothing.
            If Value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim originalValue As String = Me.ItemModel.LeaveRequestInfo
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.LeaveRequestInfo, Value, “LeaveRequestInfo”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveRequestInfo))
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)(NameOf(TuitionApplicantViewModel.LeaveRequestInfo), originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“LeaveRequestInfo”, response) = False Then
                response = XperiosLanguage.GetLanguageString(“LeaveRequestInfo”, “Leave Request Info”)
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Read mode when the text is Nothing or empty, because both compare equal to "" in
    ''' VB.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(“LeaveRequestInfo”)
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If LeaveRequestInfo = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim response As String = MyBase.UserDefinedToolTip(“LeaveRequestInfo”)
            If response = "" Then
                response = “”
            End If
            Return response
        End Get
    End Property

#End Region

#Region "Property: LeaveRequestNotificationDate"

    ''' <summary>
    ''' Shows the notification date as dd-MMM-yy in the UI culture unless UserGetFormattedValue
    ''' provides the text, and an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property LeaveRequestNotificationDate_Formatted As String
        Get
            Dim response As String = ""
            If Me.UserGetFormattedValue(“LeaveRequestNotificationDate”, response) = False Then
               If Me.LeaveRequestNotificationDate.HasValue = True Then response = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestNotificationDate) 
            End If
            Return response
        End Get
    End Property

    ''' <summary>
    ''' Nullable date with the same read order as the other fields. The setter also raises
    ''' notifications for the _Formatted and _Visible properties.
    ''' </summary>
    Public Overrides Property LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode() Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LeaveRequestNotificationDate.HasValue = True Then
                    Return Me.ItemModel.LeaveRequestNotificationDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Date?)("LeaveRequestNotificationDate")
            Else
                Return Nothing
            End If
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Date? = Me.ItemModel.LeaveRequestNotificationDate
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LeaveRequestNotificationDate, Value, “LeaveRequestNotificationDate”) Then
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveRequestNotificationDate))
                    Me.RaisePropertyChanged(NameOf(TuitionApplicantViewModel.LeaveRequestNotificationDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(LeaveRequestNotificationDate_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)(NameOf(TuitionApplicantViewModel.LeaveRequestNotificationDate), originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Dim response As String = ""
            If Me.UserGetLabelDsc(“LeaveRequestNotificationDate”, response) = False Then
                ' The default label text differs from the field name, so the fallback is the
                ' shorter word rather than a spaced-out version of the field name.
                response = XperiosLanguage.GetLanguageString(“LeaveRequestNotificationDate”, “Notification”)
            End If
            Return response
        End Get
    End Property

#End Region

End Class
