' Exposes fields of the applicant lookup record as read-only properties of the tuition billing
' view model, most in sets of value, label and visibility getters, with a formatted-text getter
' for the two dates and two XML fields. Value getters return a fixed placeholder in design mode;
' otherwise they read TuitionApplicant_TuitionApplicantLK and yield Nothing (False for the
' Boolean) when that lookup is absent. Label, visibility and formatted getters first consult a
' user hook keyed by the full property name and use built-in defaults only when the hook declines.
' In List view mode the default visibility hides a column whose value is empty, so the visibility
' getters call the value getters and through them depend on the lookup being loaded.
Option Strict Off
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Data.SqlClient

Partial Public Class TuitionBillingViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Visibility resolves in two steps: the user hook keyed "TuitionApplicant_Title" can force
    ''' False or True, and only its DefaultVisibility answer applies the built-in rule. In List mode
    ''' the title is shown only when it does not compare equal to Nothing, and every other view mode
    ''' shows it. If the hook returns a value outside the three handled cases, no Case matches and
    ''' the getter ends without a Return, which yields the Boolean default False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return Not (TuitionApplicant_Title = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Metadata names the source table tblTuitionApplicant, the column PriceDetail and a MaxLength
    ''' of 1000; the getter itself does not check the length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PriceDetail", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_PriceDetail As String
        Get
            ' Design mode returns a fixed placeholder and never reads the lookup.
            If isDesignMode Then
                Return "(PriceDetail Value)"
            End If
            ' With no lookup record loaded the value is Nothing; every value getter in this file
            ' has the same guard, so no member of a missing record is dereferenced.
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.PriceDetail
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance, keyed by the full property name; when it returns
    ''' True, whatever it left in displayName is returned, which stays the empty starting string if
    ''' it assigned nothing. Otherwise GetTextString is asked for the shorter key "PriceDetail" with
    ''' "Price Detail" as the default text, so the override key and the text key differ.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PriceDetail_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_PriceDetail", displayName) Then
                displayName = GetTextString("PriceDetail", "Price Detail")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Same two-step visibility as the title, with no Case Else, so an unhandled hook result gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PriceDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PriceDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' For a String, VB's = Nothing is also True for "", so in List mode an
                        ' empty PriceDetail, a Nothing value and a missing lookup record (which
                        ' makes the value getter return Nothing) all hide the column.
                        Return Not (TuitionApplicant_PriceDetail = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' StartDate is a non-nullable DateTime, unlike FinishDate further down, so it has no true
    ''' empty state.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As DateTime
        Get
            If isDesignMode Then
                ' With Option Strict Off the string literal is converted to DateTime at run time,
                ' parsed under the current culture.
                Return "01-Jan-2000"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                ' Nothing assigned to a DateTime becomes its default, DateTime.MinValue (midnight
                ' on the first day of year 1), not a null, so callers cannot tell a missing record
                ' from that date.
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.StartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' A True result from UserGetFormattedValue keeps whatever the hook left in Value; otherwise
    ''' the date is rendered with the pattern dd-MMM-yy, meaning two-digit day, abbreviated month
    ''' name and two-digit year.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_StartDate", Value) Then
                ' CurrentUICulture, not CurrentCulture, chooses the month abbreviation. With no
                ' lookup record the value is DateTime.MinValue, which under an English UI culture
                ' formats as "01-Jan-01" rather than as an empty string.
                Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_StartDate)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_StartDate_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_StartDate", displayName) Then
                ' Text key "StartDate", default caption "Start Date"; the override key is the
                ' prefixed property name.
                displayName = GetTextString("StartDate", "Start Date")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Comparing a DateTime with Nothing tests for DateTime.MinValue, so in
                        ' List mode the column hides exactly when the value equals that default,
                        ' which includes every case where the lookup is missing.
                        Return Not (TuitionApplicant_StartDate = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Boolean field falls back to False both in design mode and for a missing lookup, so an
    ''' absent record reads the same as a record whose HireRequired is False.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
            If isDesignMode Then
                Return False
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return False
            Else
                Return TuitionApplicant_TuitionApplicantLK.HireRequired
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireRequired_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireRequired", displayName) Then
                ' Default caption "Hire Required" under text key "HireRequired".
                displayName = GetTextString("HireRequired", "Hire Required")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                ' Under default visibility this getter returns True in every view mode, List
                ' included, because no emptiness test is applied to the Boolean; only the user
                ' hook can hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then

                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 500 for CurrentLevel; the value, label and visibility members follow the same
    ''' pattern as PriceDetail.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As String
        Get
            If isDesignMode Then
                Return "(CurrentLevel Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.CurrentLevel
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_CurrentLevel", displayName) Then
                displayName = GetTextString("CurrentLevel", "Current Level")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Empty text or a missing lookup hides CurrentLevel in List mode, since
                        ' String = Nothing also matches "".
                        Return Not (TuitionApplicant_CurrentLevel = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TeacherID is a Nullable(Of Guid), so a missing lookup gives a real null rather than a
    ''' default Guid, and List-mode visibility can test it with Is Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As System.Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid parsed from a literal, so the property is non-null
            ' in the designer.
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.TeacherID
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherID_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TeacherID", displayName) Then
                ' Default caption "Teacher ID" for text key "TeacherID".
                displayName = GetTextString("TeacherID", "Teacher ID")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Is Nothing on a Nullable(Of Guid) is True only when it holds no value;
                        ' any Guid value, whatever its content, counts as present and keeps the
                        ' column visible in List mode.
                        Return Not (TuitionApplicant_TeacherID Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' FinishDate is a Nullable(Of DateTime), so unlike StartDate a missing record reads as no
    ''' value instead of DateTime.MinValue.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As System.Nullable(Of DateTime)
        Get
            If isDesignMode Then
                ' The string is converted to a date at run time under Option Strict Off and then
                ' wrapped into the nullable return type.
                Return "01-Jan-2000"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.FinishDate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_FinishDate", Value) Then
                ' Only a finish date that has a value is formatted; with no value the initial ""
                ' is returned, so a missing finish date shows blank, while a missing StartDate
                ' shows the formatted MinValue text.
                If TuitionApplicant_FinishDate IsNot Nothing Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_FinishDate)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_FinishDate", displayName) Then
                ' Default caption "Finish Date" under text key "FinishDate".
                displayName = GetTextString("FinishDate", "Finish Date")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In List mode the column hides only when the nullable has no value; any
                        ' actual date keeps it visible.
                        Return Not (TuitionApplicant_FinishDate Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LeaveReason follows TeacherID's nullable Guid pattern, as do Debtor, InvoiceTransID,
    ''' ActivityPlan and the two form fields below: a fixed Guid in design mode, null when the
    ''' lookup is absent, and hidden in List mode only when null.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TuitionApplicant_LeaveReason As System.Nullable(Of Guid)
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.LeaveReason
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LeaveReason", displayName) Then
                ' Default caption "Leave Reason" for text key "LeaveReason".
                displayName = GetTextString("LeaveReason", "Leave Reason")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return Not (TuitionApplicant_LeaveReason Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags allows up to 4000 characters in its metadata; the value is returned unchanged from the
    ''' lookup, without any splitting into separate tags.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            If isDesignMode Then
                Return "(Tags Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Tags", displayName) Then
                ' Text key and default caption are both "Tags"; the hook key
                ' "TuitionApplicant_Tags" still takes precedence.
                displayName = GetTextString("Tags", "Tags")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' An empty Tags string hides the column in List mode just as Nothing does.
                        Return Not (TuitionApplicant_Tags = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Debtor is exposed only as its Guid value; no descriptive text for it is read in this file.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TuitionApplicant_Debtor As System.Nullable(Of Guid)
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Debtor", displayName) Then
                ' Text key and default caption are both "Debtor"; an override under
                ' "TuitionApplicant_Debtor" is checked first.
                displayName = GetTextString("Debtor", "Debtor")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return Not (TuitionApplicant_Debtor Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' InvoiceTransID is another nullable Guid read straight from the lookup, with no formatted
    ''' variant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InvoiceTransID")>
    Public ReadOnly Property TuitionApplicant_InvoiceTransID As System.Nullable(Of Guid)
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_InvoiceTransID_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_InvoiceTransID", displayName) Then
                ' The default caption splits the name into "Invoice Trans ID" while the text key
                ' stays "InvoiceTransID".
                displayName = GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return Not (TuitionApplicant_InvoiceTransID Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ActivityPlan is the Guid reference; its description is exposed separately by ActivityPlanDsc
    ''' further down.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TuitionApplicant_ActivityPlan As System.Nullable(Of Guid)
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.ActivityPlan
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlan", displayName) Then
                displayName = GetTextString("ActivityPlan", "Activity Plan")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return Not (TuitionApplicant_ActivityPlan Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The AdditionalInformationForm Guid and the AdditionalInformationXML text are read
    ''' independently from the lookup, each with its own visibility rule.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property TuitionApplicant_AdditionalInformationForm As System.Nullable(Of Guid)
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_AdditionalInformationForm", displayName) Then
                displayName = GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return Not (TuitionApplicant_AdditionalInformationForm Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 10000 for the XML content column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property TuitionApplicant_AdditionalInformationXML As String
        Get
            If isDesignMode Then
                Return "(AdditionalInformationXML Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.AdditionalInformationXML
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AdditionalInformationXML_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_AdditionalInformationXML", Value) Then
                ' Without a hook override the raw XML string, which is Nothing when the lookup is
                ' absent, is passed to CoreFunctions.FormatXMLContent.
                Value = CoreFunctions.FormatXMLContent(TuitionApplicant_AdditionalInformationXML)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AdditionalInformationXML_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_AdditionalInformationXML", displayName) Then
                ' Default caption "Additional Information XML" under text key
                ' "AdditionalInformationXML".
                displayName = GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Visibility tests the raw XML value, not the formatted text, so only an
                        ' empty or missing raw string hides the column in List mode.
                        Return Not (TuitionApplicant_AdditionalInformationXML = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' HireInformationForm and HireInformationXML mirror the AdditionalInformation pair, with the
    ''' same nullable Guid and 10000-character XML handling.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireInformationForm")>
    Public ReadOnly Property TuitionApplicant_HireInformationForm As System.Nullable(Of Guid)
        Get
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.HireInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireInformationForm_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireInformationForm", displayName) Then
                displayName = GetTextString("HireInformationForm", "Hire Information Form")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Hidden in List mode only when the form Guid has no value.
                        Return Not (TuitionApplicant_HireInformationForm Is Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "HireInformationXML", MaxLength:=10000)>
    Public ReadOnly Property TuitionApplicant_HireInformationXML As String
        Get
            If isDesignMode Then
                Return "(HireInformationXML Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.HireInformationXML
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireInformationXML_Formatted As String
        Get
            Dim Value As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_HireInformationXML", Value) Then
                ' Same formatting path as AdditionalInformationXML_Formatted, but the hook is
                ' keyed "TuitionApplicant_HireInformationXML".
                Value = CoreFunctions.FormatXMLContent(TuitionApplicant_HireInformationXML)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireInformationXML_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireInformationXML", displayName) Then
                displayName = GetTextString("HireInformationXML", "Hire Information XML")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' An empty or missing raw XML string hides the column in List mode.
                        Return Not (TuitionApplicant_HireInformationXML = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The metadata points at tblActivityPlan rather than tblTuitionApplicant, with MaxLength 100,
    ''' yet the value still comes from the same applicant lookup object, which carries the plan
    ''' description alongside the plan Guid.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
        Get
            If isDesignMode Then
                Return "(ActivityPlanDsc Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.ActivityPlanDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", displayName) Then
                ' The default caption "Activity Plan" is the same as the ActivityPlan label's
                ' default, so both columns show the same caption unless one is overridden under
                ' its own key.
                displayName = GetTextString("ActivityPlanDsc", "Activity Plan")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' The description is tested as text, so an empty description hides the
                        ' column in List mode even when the ActivityPlan Guid is present.
                        Return Not (TuitionApplicant_ActivityPlanDsc = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First and last name carry tblContact metadata with a 30-character limit, but like every
    ''' other value here they are read from the applicant lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            If isDesignMode Then
                Return "(FirstName Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim displayName As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_FirstName", displayName) Then
                displayName = GetTextString("FirstName", "First Name")
            End If
            Return displayName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisibility : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisibility : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' An empty or missing first name hides the column in List mode.
                        Return Not (TuitionApplicant_FirstName = Nothing)
                    End If
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LastName uses the same pattern as FirstName, with the same 30-character tblContact metadata.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_LastName As String
        Get
            If isDesignMode Then
                Return "(LastName Value)"
            End If
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return TuitionApplicant_TuitionApplicantLK.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LastName_Label As String
        Get
            Dim displayName As String = ""
            ' Default caption "Last Name" under text key "LastName", used only when the hook
            ' declines.
            If Not UserGetLabelDsc("TuitionApplicant_LastName", displayName) Then
                displayName = GetTextString("LastName", "Last Name")
            End If
            Return displayName
        End Get
    End Property

End Class
