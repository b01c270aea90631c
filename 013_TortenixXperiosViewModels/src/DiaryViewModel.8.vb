' Exposes read-only display data for an academic year term and an activity plan year to the diary
' view, each field backed by a lookup object, AcademicYearTerm_AcademicYearTermLK or
' ActivityPlanYear_ActivityPlanYearLK, that is defined elsewhere in the class. Each field comes as
' a set of properties: the raw value, and some or all of a _Formatted text, a _Label caption and a
' _Visible flag, and these companions read the raw value getter rather than the lookup.
' Formatting, captions and visibility first ask the hooks UserGetFormattedValue, UserGetLabelDsc
' and UserCodeCheckVisibility, keyed by the property name as a string, and fall back to the
' built-in rules only when the hook declines. In design mode the value getters return fixed sample
' values and never read a lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.Messages
Imports System.ComponentModel

Partial Public Class DiaryViewModel

    ''' <summary>
    ''' This visibility flag has no value getter beside it here, so only the hook decides: Show and
    ''' Notspecified make it visible, while Hide and any other enum value hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Case Else catches any CheckVisibilityEnum member beyond the three listed and
                ' treats it as hidden; every _Visible getter in this class ends the same way.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments name table tblAcademicYearTerm and column BreakFromDate1 as the
    ''' source of this value.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1() As DateTime?
        Get
            ' The design-mode check runs before the lookup is touched, so the designer gets a
            ' filled date without a loaded row; CDate parses the literal using the current
            ' culture's date rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no term row loaded the getter yields an empty DateTime?, which the _Formatted
            ' getter turns into "" and the _Visible getter treats as "no value".
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.BreakFromDate1
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted() As String
        Get
            Dim result As String = ""
            ' If the hook returns True its handling wins and the built-in date format below is
            ' skipped entirely.
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", result) Then
                If AcademicYearTerm_BreakFromDate1.HasValue Then
                    ' dd-MMM-yy gives a two-digit day, the abbreviated month name and a two-digit
                    ' year, joined by hyphens; CurrentUICulture rather than CurrentCulture is
                    ' used, so the month names follow the interface language.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
                End If
            End If
            ' When the hook declines and the date is empty, the caller gets "" rather than
            ' Nothing, so bindings never see a null string.
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label() As String
        Get
            Dim result As String = ""
            ' The hook may supply a site-specific caption; otherwise the caption comes from the
            ' language table.
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", result) Then
                ' The language key drops the AcademicYearTerm_ prefix, so any other property that
                ' asks for "BreakFromDate1" shares the same translated text; the second argument
                ' is the English fallback.
                result = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible() As Boolean
        Get
            ' Visibility combines the hook with the current view mode and the field's own value.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in Add mode does an empty value hide the field; in every other view
                    ' mode it is shown even when blank. For example, in Add mode with no term
                    ' loaded the date is Nothing and the result is False, while the same state in
                    ' another mode returns True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' This re-reads the value getter, so in design mode the fixed date always
                        ' makes the field visible.
                        If AcademicYearTerm_BreakFromDate1 Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No ordering between BreakFromDate1 and BreakToDate1 is checked here; each date is read,
    ''' formatted and shown independently.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            ' Like the other date getters, this passes the lookup's value straight through, so an
            ' empty column stays an empty DateTime?.
            Return AcademicYearTerm_AcademicYearTermLK.BreakToDate1
        End Get
    End Property

    ''' <summary>
    ''' Each call reads the value getter twice, once for HasValue and once for the format, so the
    ''' lookup property is consulted twice per formatting.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate1", result) Then
                If AcademicYearTerm_BreakToDate1.HasValue Then
                    ' String.Format receives the nullable itself; the HasValue guard above ensures
                    ' it holds a date when this runs.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label() As String
        Get
            Dim result As String = ""
            ' The hook key is the full property name including its prefix, while the language key
            ' below is just the column name.
            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate1", result) Then
                result = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible() As Boolean
        Get
            ' Visibility follows the same three-way rule as BreakFromDate1, keyed by this
            ' property's own name so the hook can hide the pair's members separately.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' Is Nothing on a DateTime? is True exactly when it has no value, the same
                        ' test HasValue makes in the _Formatted getter.
                        If AcademicYearTerm_BreakToDate1 Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second break pair follows the first: value from the lookup, fixed date in design mode,
    ''' empty when no term row is loaded.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.BreakFromDate2
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted() As String
        Get
            Dim result As String = ""
            ' A True result from the hook leaves whatever it placed in result as the return value,
            ' even an empty string.
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", result) Then
                If AcademicYearTerm_BreakFromDate2.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", result) Then
                ' The fallback caption "Break From Date 2" is used only when the language table
                ' has no entry for key BreakFromDate2.
                result = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible() As Boolean
        Get
            ' In Add mode an empty BreakFromDate2 hides the field, so a new term shows this row
            ' only once a date exists.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        If AcademicYearTerm_BreakFromDate2 Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2() As DateTime?
        Get
            ' The design-mode sample date is shared by every date field here, so all of them look
            ' identical in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.BreakToDate2
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook is asked before the value is read, so a hook that handles this key also
            ' works when no term row is loaded.
            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate2", result) Then
                If AcademicYearTerm_BreakToDate2.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate2", result) Then
                ' Captions are resolved on every read with nothing cached, so a language change
                ' shows on the next binding refresh.
                result = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible() As Boolean
        Get
            ' Hide from the hook overrides everything, including a filled value in Add mode.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        If AcademicYearTerm_BreakToDate2 Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The invoicing dates below come from the same term lookup as the break dates and use the same
    ''' empty-when-unloaded rule.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing() As DateTime?
        Get
            ' This fixed date also makes _Visible return True in Add mode in the designer, because
            ' the value is never Nothing there.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.OpenOrganisationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook key must match the property name exactly; the built-in rule still applies
            ' whenever the hook returns False.
            If Not UserGetFormattedValue("AcademicYearTerm_OpenOrganisationInvoicing", result) Then
                If AcademicYearTerm_OpenOrganisationInvoicing.HasValue Then
                    ' The format shows no time of day, so two values on the same date with
                    ' different times look the same.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_OpenOrganisationInvoicing", result) Then
                ' The key OpenOrganisationInvoicing is looked up without a prefix, so it can share
                ' a translation with other views using that key.
                result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            ' As with the other date fields, Notspecified in Add mode depends on whether the value
            ' is present.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' A missing term row and an empty column give the same result here: the
                        ' field is hidden in Add mode.
                        If AcademicYearTerm_OpenOrganisationInvoicing Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing() As DateTime?
        Get
            ' Same three-step read as the other date getters: design sample, then null guard, then
            ' the lookup column.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.OpenIndividualInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim result As String = ""
            ' Key "AcademicYearTerm_OpenIndividualInvoicing" lets the hook format this date
            ' differently from the organisation invoicing date.
            If Not UserGetFormattedValue("AcademicYearTerm_OpenIndividualInvoicing", result) Then
                If AcademicYearTerm_OpenIndividualInvoicing.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_OpenIndividualInvoicing", result) Then
                ' The English fallback "Open Individual Invoicing" appears only when the language
                ' table has no entry for the key.
                result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualInvoicing")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Add mode this field stays hidden until the lookup supplies a date.
                        If AcademicYearTerm_OpenIndividualInvoicing Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing() As DateTime?
        Get
            ' This getter has the same behaviour as the other term dates; only the column read
            ' differs.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.OpenOrganisationApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_OpenOrganisationApplicationInvoicing", result) Then
                If AcademicYearTerm_OpenOrganisationApplicationInvoicing.HasValue Then
                    ' With an English UI culture a date in March is shown with the month as "Mar";
                    ' other UI cultures give their own abbreviation.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_OpenOrganisationApplicationInvoicing", result) Then
                ' The caption key is the column name alone, not the prefixed property name used
                ' for the hook.
                result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' Hidden in Add mode when empty, shown in any other mode whatever the
                        ' value.
                        If AcademicYearTerm_OpenOrganisationApplicationInvoicing Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing() As DateTime?
        Get
            ' The last term date follows the same pattern; a missing term row yields an empty
            ' nullable.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AcademicYearTerm_AcademicYearTermLK Is Nothing Then Return Nothing
            Return AcademicYearTerm_AcademicYearTermLK.OpenIndividualApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook gets first say over the text; the fixed date format is only a fallback.
            If Not UserGetFormattedValue("AcademicYearTerm_OpenIndividualApplicationInvoicing", result) Then
                If AcademicYearTerm_OpenIndividualApplicationInvoicing.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_OpenIndividualApplicationInvoicing", result) Then
                ' Caption lookup falls back to the English text "Open Individual Application
                ' Invoicing".
                result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Add mode an empty value hides the field; the hook can still force it
                        ' with Show.
                        If AcademicYearTerm_OpenIndividualApplicationInvoicing Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fields below come from the activity plan year lookup instead of the term lookup.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityPlan")>
    Public ReadOnly Property ActivityPlanYear_ActivityPlan() As Guid
        Get
            ' Guid.Parse runs on every design-mode read; it is only reached when
            ' Bootstrapper.IsDesignMode is True.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The return type is a non-nullable Guid, so Return Nothing yields the default Guid
            ' and callers cannot tell a missing lookup from a stored default value.
            If ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
            Return ActivityPlanYear_ActivityPlanYearLK.ActivityPlan
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Label() As String
        Get
            Dim result As String = ""
            ' Guid fields have no _Formatted property here, only a caption and a visibility flag.
            If Not UserGetLabelDsc("ActivityPlanYear_ActivityPlan", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Visible() As Boolean
        Get
            ' Unlike the nullable ActivityRate, this flag never looks at the value: Notspecified
            ' shows it in every view mode.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_ActivityPlan")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "AcademicYear")>
    Public ReadOnly Property ActivityPlanYear_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
            Return ActivityPlanYear_ActivityPlanYearLK.AcademicYear
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_AcademicYear_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_AcademicYear", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_AcademicYear_Visible() As Boolean
        Get
            ' The academic year reference is treated like ActivityPlan: shown unless the hook says
            ' Hide or returns an unlisted value.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_AcademicYear")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is a nullable Guid, so a missing lookup really yields Nothing rather than a
    ''' default value.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityRate")>
    Public ReadOnly Property ActivityPlanYear_ActivityRate() As Guid?
        Get
            ' The string parsed here is converted to Guid? for the nullable return type.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
            Return ActivityPlanYear_ActivityPlanYearLK.ActivityRate
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityRate_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_ActivityRate", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_ActivityRate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' Because the type is Guid?, Is Nothing catches both a missing lookup and
                        ' an unset rate, hiding the field in Add mode.
                        If ActivityPlanYear_ActivityRate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes that the _Formatted getter below decodes.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Frequency() As String
        Get
            ' The design sample "B" decodes to "BiWeekly" in ActivityPlanYear_Frequency_Formatted,
            ' so the designer shows a named frequency.
            If Bootstrapper.IsDesignMode Then Return "B"
            ' For a String, Return Nothing gives a null reference, which the _Formatted getter
            ' checks for before the Select Case.
            If ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
            Return ActivityPlanYear_ActivityPlanYearLK.Frequency
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Frequency", result) Then
                ' A null frequency gives "" here instead of reaching the Select Case.
                If ActivityPlanYear_Frequency Is Nothing Then
                    result = ""
                Else
                    ' Only the four codes listed are decoded; for example "W" becomes "Weekly",
                    ' while any other code, such as lowercase or an unknown letter, falls to Case
                    ' Else and gives "".
                    Select Case ActivityPlanYear_Frequency
                        Case "B"
                            ' These display texts are fixed English strings and, unlike the
                            ' captions, do not go through XperiosLanguage.
                            result = "BiWeekly"
                        Case "M"
                            result = "Monthly"
                        Case "N"
                            result = "None"
                        Case "W"
                            result = "Weekly"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Frequency", result) Then
                ' Key and fallback are both "Frequency", so the caption matches the key when no
                ' translation exists.
                result = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Visual Basic the = operator treats Nothing as equal to "", so a
                        ' missing lookup and a blank code both hide the field in Add mode; a code
                        ' outside B, M, N and W still counts as present and stays visible with
                        ' empty formatted text.
                        If ActivityPlanYear_Frequency = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each frequency option has its own flag, keyed by the field name plus the option name; none
    ''' of them reads the current value, so by default every option is shown.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_BiWeekly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_BiWeekly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "ActivityPlanYear_Frequency_Monthly" lets the hook hide just the Monthly option while
    ''' leaving the others shown.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_Monthly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_Monthly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_None_Visible() As Boolean
        Get
            ' The None option is controlled separately from the others and is visible unless the
            ' hook says Hide or returns an unlisted value.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_None")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Weekly_Visible() As Boolean
        Get
            ' The Weekly flag ends the per-option set and follows the same hook-only rule.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_Weekly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount is a plain Single, so Return Nothing below yields 0, not an empty value.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Discount")>
    Public ReadOnly Property ActivityPlanYear_Discount() As Single
        Get
            ' The design-mode sample discount is 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
            Return ActivityPlanYear_ActivityPlanYearLK.Discount
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Discount", result) Then
                ' Interpolation uses the current culture and no format specifier, so a discount of
                ' 0.25 shows as "0.25" or "0,25" depending on the culture, and a missing lookup
                ' shows "0".
                result = $"{ActivityPlanYear_Discount}"
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Discount", result) Then
                ' Caption key and fallback are both "Discount", used when the hook supplies none.
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Discount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' Because a missing lookup also gives 0, this test cannot tell "no plan
                        ' year loaded" from a real zero discount; both hide the field in Add mode,
                        ' while a discount of 0.25 shows it.
                        If ActivityPlanYear_Discount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
