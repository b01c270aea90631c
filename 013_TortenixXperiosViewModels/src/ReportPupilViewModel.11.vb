' Exposes the columns of the linked group member lookup on the pupil report view model as
' read-only values, each paired with a display label, a visibility flag and, for some dates,
' amounts and the XML column, a formatted string. Each value getter reads
' Me.GroupMemberID_GroupMemberLK again and returns one member of it, so this part keeps no state
' and caches nothing; a missing lookup yields the type's empty value (Nothing, 0 or
' DateTime.MinValue). Label and formatted getters first pass the key "GroupMemberID_<Column>" to a
' user hook and use built-in text only when the hook returns False. Visibility getters ask a user
' hook first; only when it answers Notspecified do they hide empty values in View mode and show
' everything in other modes. The conditional imports pick the data client namespaces from the
' DataProxyApplication compile constant, and the middle branch imports nothing.
#If (DataProxyApplication = "SQLite-NET") Then
Imports Microsoft.Data.Sqlite
Imports SQLitePCL
#ElseIf (DataProxyApplication = "UNIMPLEMENTED_VNEXT_uPos-2") Then
#Else
Imports System.Data.SqlClient
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ReportPupilViewModel


    ''' <summary>
    ''' Values come from column AuditionApplicant of tblGroupMember through the lookup view model;
    ''' the attribute carries only the table and column names, and the getter has no setter, so
    ''' edits cannot flow back through this property.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed value before the lookup is touched, so a designer
            ' surface never depends on GroupMemberID_GroupMemberLK resolving.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Read into a local once so that the null test and the member access use the same
            ' instance, even if the lookup property builds or reloads its result on each call.
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            ' No linked group member gives a Nullable(Of Guid) with HasValue False; the _Visible
            ' getter then hides the field in View mode.
            If m Is Nothing Then Return Nothing
            Return m.AuditionApplicant
        End Get
    End Property


    ''' <summary>
    ''' The key passed to the hook is the full property prefix "GroupMemberID_AuditionApplicant",
    ''' while the language lookup uses only the bare column name, so one translation entry can serve
    ''' every view model that shows this column.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            ' When the hook returns True, sOverrideLabel is returned as it stands after the call,
            ' which stays the empty string unless the hook wrote to it; only False falls through
            ' to the language string with "Audition Applicant" as its default text.
            If UserGetLabelDsc("GroupMemberID_AuditionApplicant", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit Hide or Show from the user hook always wins,
    ''' and the data-driven rule below applies only when the hook leaves the choice open.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible() As Boolean
        Get
            ' The hook key matches the one used by the label and formatted getters, so one user
            ' override routine can handle all three aspects of a field by name.
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApplicant") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only branch that looks at the data; Hide and Show ignore
                ' both the view mode and the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden so read-only reports do not show blank
                    ' rows; in any edit mode the field stays visible so a user can fill it in.
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' IIf evaluates both branches and returns Object, which is converted back
                        ' to Boolean on return; here a Nullable Guid with no value gives False and
                        ' any Guid gives True.
                        Return IIf(Me.GroupMemberID_AuditionApplicant Is Nothing, False, True)
                    Else
                        Return True
                    End If
                ' Any hook result other than the three named members, such as a future enum value,
                ' hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AuditionApplicant, for the AdditionalInformationForm column; a missing
    ''' lookup again yields an empty Nullable(Of Guid).
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.AdditionalInformationForm
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the language string keyed "AdditionalInformationForm" with default text
    ''' "Additional Information Form" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Hook result Hide or Show is final; Notspecified hides the field in View mode only when the
    ''' Guid has no value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationForm") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' Tests only HasValue, so a present Guid counts as filled whatever its
                        ' content.
                        Return IIf(Me.GroupMemberID_AdditionalInformationForm Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 is carried on the attribute only; this getter neither checks nor trims the
    ''' length of the string it returns.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            ' Design mode returns a literal descriptive string so that layouts have text to
            ' measure without a loaded record.
            If IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.AdditionalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Formatting passes the raw XML through CoreFunctions.FormatXMLContent unless the user hook
    ''' supplies its own text for this key.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted() As String
        Get
            Dim sFormatted As String = ""
            ' A True result from the hook returns sFormatted as the hook left it, and
            ' FormatXMLContent is then never called.
            If UserGetFormattedValue("GroupMemberID_AdditionalInformationXML", sFormatted) = False Then
                ' Receives Nothing when there is no linked group member, so the behaviour on a
                ' missing record rests with FormatXMLContent.
                sFormatted = CoreFunctions.FormatXMLContent(Me.GroupMemberID_AdditionalInformationXML)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Label text falls back to the language string keyed "AdditionalInformationXML" with default
    ''' "Additional Information XML".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_AdditionalInformationXML", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier visibility as the other fields; the emptiness test below is the string form.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationXML") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' VB string equality treats Nothing and "" as equal, so both a missing
                        ' lookup and an empty column hide the field in View mode, while
                        ' whitespace-only text still counts as filled.
                        Return IIf(Me.GroupMemberID_AdditionalInformationXML = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1000 travels with the attribute; the getter returns the lookup's LeaveRequestInfo
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo As String
        Get
            If IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "LeaveRequestInfo", default "Leave Request Info".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveRequestInfo", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Notspecified in View mode hides the field when the text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestInfo") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' As with the other string fields, Nothing compares equal to "" here, so
                        ' no separate null check is needed.
                        Return IIf(Me.GroupMemberID_LeaveRequestInfo = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid value from column LeaveReason; Nothing when the group member lookup is absent.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.LeaveReason
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the language string keyed "LeaveReason", default "Leave Reason".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReason_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveReason", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in edit modes even when no reason is set, so that one can be chosen.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReason") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' Hidden in View mode only when the Nullable Guid has no value.
                        Return IIf(Me.GroupMemberID_LeaveReason Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a plain DateTime, not Nullable, so a missing date cannot be told apart from
    ''' DateTime.MinValue by any caller.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As DateTime
        Get
            ' The string literal is converted to DateTime on return by implicit conversion, which
            ' parses it under the current culture.
            If IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            ' Nothing for a DateTime return is its default, DateTime.MinValue; the _Visible getter
            ' relies on this by comparing against MinValue.
            If m Is Nothing Then Return Nothing
            Return m.ApplicationDateTime
        End Get
    End Property

    ''' <summary>
    ''' Unlike the LeaveRequestDate formatter, there is no empty-value guard here, so a missing
    ''' lookup formats DateTime.MinValue instead of returning an empty string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("GroupMemberID_ApplicationDateTime", sFormatted) = False Then
                ' Pattern dd-MMM-yy gives a two-digit day, the month abbreviation taken from the
                ' current UI culture and a two-digit year, so the same date renders with different
                ' month text per UI language.
                sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_ApplicationDateTime)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "ApplicationDateTime", default "Application Date
    ''' Time".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_ApplicationDateTime", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' The emptiness rule for this field is a comparison against DateTime.MinValue rather than a
    ''' null test, because the value type cannot be Nothing.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationDateTime") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' DateTime.Compare returns 0 only for an exact tick-for-tick match, so
                        ' only a missing lookup or a stored MinValue hides the field; any other
                        ' date, however early, shows it.
                        Return IIf(DateTime.Compare(Me.GroupMemberID_ApplicationDateTime, DateTime.MinValue) = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is attribute metadata only; the getter returns ApplicationRef as stored.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            If IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.ApplicationRef
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "ApplicationRef", default "Application Ref".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationRef_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_ApplicationRef", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the reference is Nothing or "", shown otherwise.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationRef") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' Nothing and "" compare equal under VB string rules, covering both an
                        ' absent lookup and an empty column.
                        Return IIf(Me.GroupMemberID_ApplicationRef = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid value from column ActivityRate, with the same design-mode and missing-lookup handling
    ''' as the other Guid fields.
    ''' </summary>
    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property GroupMemberID_ActivityRate As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.ActivityRate
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the language string keyed "ActivityRate", default "Activity Rate".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ActivityRate_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_ActivityRate", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Notspecified in View mode hides the field when the Guid has no value; edit modes always show
    ''' it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ActivityRate") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        Return IIf(Me.GroupMemberID_ActivityRate Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid value from column Debtor; an absent group member gives an empty Nullable(Of Guid).
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.Debtor
        End Get
    End Property


    ''' <summary>
    ''' The language key and default text are both "Debtor", so the label reads the same whether or
    ''' not a translation exists in the default language.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Debtor", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier rule: Hide or Show from the hook wins, otherwise View mode hides an empty
    ''' Debtor.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Debtor") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        Return IIf(Me.GroupMemberID_Debtor Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid value from column Bursary1; pairs with the Bursary1Amt amount further down, but neither
    ''' getter reads the other.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property GroupMemberID_Bursary1 As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.Bursary1
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the language string keyed "Bursary1", default "Bursary 1".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Bursary1", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the bursary Guid is decided independently of Bursary1Amt, so a bursary with a
    ''' zero amount can still show in View mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary1") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        Return IIf(Me.GroupMemberID_Bursary1 Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid value from column Bursary2, handled exactly as Bursary1.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property GroupMemberID_Bursary2 As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.Bursary2
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Bursary2_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Bursary2", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode only when no Bursary2 Guid is set and the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary2") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        Return IIf(Me.GroupMemberID_Bursary2 Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount from column Bursary1Amt; being a value type it has no empty state apart from
    ''' zero.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property GroupMemberID_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1, a non-zero amount, so the View-mode rule below keeps the
            ' field visible in a designer.
            If IsDesignMode Then
                Return 1
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            ' Nothing for a Decimal is 0, so a missing group member and a stored zero amount look
            ' the same to every caller.
            If m Is Nothing Then Return Nothing
            Return m.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Formatted text is the hook's string when it returns True, else the amount in currency
    ''' format.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("GroupMemberID_Bursary1Amt", sFormatted) = False Then
                ' The "c" specifier with no provider uses the current culture, not the UI culture
                ' used by the date formatters; for example 1234.5 gives "$1,234.50" under en-US.
                sFormatted = String.Format("{0:c}", Me.GroupMemberID_Bursary1Amt)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "Bursary1Amt", default "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Bursary1Amt", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' For amounts, emptiness means exactly zero rather than Nothing.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary1Amt") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' An amount of 0 hides the field in View mode; negative amounts are
                        ' non-zero and stay visible.
                        Return IIf(Me.GroupMemberID_Bursary1Amt = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount from column Bursary2Amt, handled exactly as Bursary1Amt.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property GroupMemberID_Bursary2Amt As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' Uses the same culture-dependent currency format as Bursary1Amt unless the hook supplies the
    ''' text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("GroupMemberID_Bursary2Amt", sFormatted) = False Then
                sFormatted = String.Format("{0:c}", Me.GroupMemberID_Bursary2Amt)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "Bursary2Amt", default "Bursary 2 Amt".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Bursary2Amt", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Notspecified in View mode hides a zero amount; a missing lookup also reads as zero and is
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary2Amt") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        Return IIf(Me.GroupMemberID_Bursary2Amt = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid value from column Remission; no linked group member gives an empty Nullable(Of Guid).
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property GroupMemberID_Remission As Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.Remission
        End Get
    End Property


    Public ReadOnly Property GroupMemberID_Remission_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Remission", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier visibility, with the View-mode test on HasValue of the Remission Guid.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Remission") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        Return IIf(Me.GroupMemberID_Remission Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value getter for LeaveRequestDate is declared outside this part of the class; its
    ''' HasValue use below shows that it is Nullable.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("GroupMemberID_LeaveRequestDate", sFormatted) = False Then
                ' Guards against a missing date so the result stays the empty string instead of
                ' formatting a default; this is the only formatter here that checks for emptiness
                ' before formatting.
                If Me.GroupMemberID_LeaveRequestDate.HasValue = True Then
                    ' Same dd-MMM-yy pattern and UI culture as ApplicationDateTime, applied to the
                    ' Nullable value, which String.Format boxes as its underlying DateTime.
                    sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_LeaveRequestDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "LeaveRequestDate", default "Leave Request Date".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveRequestDate", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike ApplicationDateTime, emptiness here is a null test, matching the Nullable type of the
    ''' value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestDate") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' A Nullable date with no value hides the field in View mode; any set
                        ' date, including DateTime.MinValue, shows it.
                        Return IIf(Me.GroupMemberID_LeaveRequestDate Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 is attribute metadata only; DiscountDsc is returned unchanged from the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_DiscountDsc As String
        Get
            If IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' The language key is "DiscountDsc" but the default text is "Discount", the same default used
    ''' by the Discount amount label, so both labels read alike unless a translation or hook tells
    ''' them apart.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_DiscountDsc", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the description is Nothing or "", independently of whether the
    ''' Discount amount is zero.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_DiscountDsc") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' VB string equality makes Nothing and "" equal, so one test covers both
                        ' cases.
                        Return IIf(Me.GroupMemberID_DiscountDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount from column Discount, with the same zero-as-empty handling as the bursary
    ''' amounts.
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property GroupMemberID_Discount As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            ' A missing group member returns 0 here, which the _Visible getter then treats as no
            ' discount.
            If m Is Nothing Then Return Nothing
            Return m.Discount
        End Get
    End Property

    ''' <summary>
    ''' The hook may replace the currency text entirely; otherwise the amount is formatted as
    ''' currency.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("GroupMemberID_Discount", sFormatted) = False Then
                ' Formats with the current culture's currency symbol and decimals, for example 0
                ' gives "$0.00" under en-US, even though View mode would hide that value.
                sFormatted = String.Format("{0:c}", Me.GroupMemberID_Discount)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "Discount", default "Discount".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Discount", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier visibility, with zero as the empty value for the amount.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Discount") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' A discount of exactly 0 hides the field in View mode; any non-zero
                        ' amount, positive or negative, shows it.
                        Return IIf(Me.GroupMemberID_Discount = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1000 travels with the attribute; LeaveReasonInfo is returned as stored on the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo As String
        Get
            If IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If
            Dim m As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
            If m Is Nothing Then Return Nothing
            Return m.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed "LeaveReasonInfo", default "Leave Reason Info".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Label() As String
        Get
            Dim sOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_LeaveReasonInfo", sOverrideLabel) = False Then
                sOverrideLabel = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return sOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Last field of this part; follows the same Hide, Show, Notspecified order as every other
    ''' _Visible getter here.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReasonInfo") ' Custom code function for the user to decide on visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewEditModeEnum.View Then
                        ' Nothing and "" both hide the text in View mode, since VB string
                        ' comparison treats them as equal.
                        Return IIf(Me.GroupMemberID_LeaveReasonInfo = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
