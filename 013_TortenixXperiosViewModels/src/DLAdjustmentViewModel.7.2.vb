' Exposes the fields of the academic year term linked to this ledger view model as read-only,
' display-ready properties, reading each value through AcademicYearTerm_AcademicYearTermLK with
' null-conditional access. Each column gets a value property, a _Label property and a _Visible
' property, and the date columns also get a _Formatted property. The label, formatted and
' visibility getters first ask a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to built-in defaults only when the hook declines. In
' design mode the value properties return fixed placeholders instead of reading the lookup.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region "Generated Code"

    ''' <summary>
    ''' The attribute records the source table and column for this property, plus a maximum length
    ''' of 50 for the description text.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            ' In design mode a literal placeholder naming the column is returned, so a designer
            ' surface shows text without a loaded term record.
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearTermDsc Value)"
            ' The null-conditional access yields Nothing when no term record is linked, so the
            ' description comes back as Nothing rather than raising an error.
            Return Me.AcademicYearTerm_AcademicYearTermLK?.AcademicYearTermDsc
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the user hook when it supplies one, otherwise from the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim rString As String = ""
            ' UserGetLabelDsc gets first chance to supply a label by writing into rString; a True
            ' result means its text is returned as is.
            If Me.UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", rString) = False Then
                ' The language lookup is keyed by the bare column name, not the prefixed property
                ' name, and is passed the English caption as its second argument.
                Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return rString
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit user-code answer wins outright, and only the
    ''' Default answer leads to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            ' The key passed to the hook is the property name without the _Visible suffix, the
            ' same key the label and formatting hooks receive.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                ' Default means user code expressed no preference, so the built-in rule applies:
                ' in Edit mode an empty description hides the field, and in any other mode it is
                ' shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string equality treats Nothing and the empty string as equal, so
                            ' this hides the field both when no term is linked and when its
                            ' description is blank.
                            If Me.AcademicYearTerm_AcademicYearTermDsc = vbNullString Then Return False
                    End Select
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three handled members, in
            ' which case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tags the property with its table and column; no length is given because the value is a Guid.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As System.Guid
        Get
            ' Design mode returns a fixed placeholder Guid parsed from a literal instead of
            ' reading the lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional access produces a nullable Guid, which is converted to the
            ' non-nullable return type of this property.
            Return Me.AcademicYearTerm_AcademicYearTermLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_AcademicYear", rString) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return rString
        End Get
    End Property
    ''' <summary>
    ''' Under Default this field is shown in every view mode, because the Edit case performs no
    ''' emptiness check and control falls through to True.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The term number is exposed as a Byte, so its range is 0 to 255.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As System.Byte
        Get
            ' Design mode reports term number 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.AcademicYearTerm_AcademicYearTermLK?.TermNo
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_TermNo", rString) = False Then
                Return XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                    End Select
                    ' With no user-code answer the term number is visible in every view mode,
                    ' including when it is zero.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FromDate is a non-nullable DateTime, unlike the break dates further down, so it has no
    ''' separate no-value state.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As System.DateTime
        Get
            ' CDate parses the literal with the current culture's rules; the same placeholder date
            ' is returned by every date property here in design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.FromDate
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for display: user code can replace it wholesale, otherwise the date is
    ''' rendered in a fixed short pattern.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted() As String
        Get
            Dim rString As String = ""
            ' UserGetFormattedValue follows the same contract as UserGetLabelDsc: True means
            ' rString already holds the text to show.
            If Me.UserGetFormattedValue("AcademicYearTerm_FromDate", rString) = False Then
                ' The dd-MMM-yy pattern gives a two-digit day, the abbreviated month name and a
                ' two-digit year separated by hyphens; formatting with the current UI culture
                ' makes the month abbreviation follow the user's display language.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_FromDate)
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_FromDate", rString) = False Then
                Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' For a DateTime, Nothing is DateTime.MinValue, so in Edit mode only
                            ' that default value hides the field, not an arbitrary early date.
                            If Me.AcademicYearTerm_FromDate = Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ToDate mirrors FromDate: non-nullable, formatted with the same pattern, and hidden in Edit
    ''' mode only when it equals the default DateTime.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.ToDate
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_ToDate", rString) = False Then
                ' Same fixed pattern and UI culture as FromDate, so both ends of the term render
                ' consistently.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_ToDate)
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_ToDate", rString) = False Then
                Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Comparing with Nothing tests for DateTime.MinValue, so this check is
                            ' about a default date value rather than a missing term record.
                            If Me.AcademicYearTerm_ToDate = Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The break dates are Nullable(Of DateTime), so an absent break is represented by no value
    ''' rather than by a default date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As System.DateTime?
        Get
            ' Design mode still returns a concrete date, so designers show the break fields
            ' populated.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no linked term record, the null-conditional access yields a Nullable with no
            ' value.
            Return Me.AcademicYearTerm_AcademicYearTermLK?.BreakFromDate
        End Get
    End Property
    ''' <summary>
    ''' Unlike the term dates, a break date without a value formats to empty text instead of to a
    ''' formatted default date.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_BreakFromDate", rString) = False Then
                ' Formatting is skipped when there is no value, and control then falls through to
                ' return rString.
                If Me.AcademicYearTerm_BreakFromDate.HasValue Then
                    ' String.Format receives the nullable, which boxes to its underlying DateTime
                    ' when it has a value, so the format pattern applies normally.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate)
                End If
            End If
            ' Reached both when the hook supplied text and when the break date is missing; in the
            ' latter case the result is whatever the hook left in rString, which starts as the
            ' empty string.
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_BreakFromDate", rString) = False Then
                Return XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode a break date is hidden when it has no value, which also
                            ' covers the case of no linked term record.
                            If Me.AcademicYearTerm_BreakFromDate.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BreakToDate pairs with BreakFromDate and follows the same nullable pattern for value,
    ''' formatting and visibility.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.BreakToDate
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_BreakToDate", rString) = False Then
                If Me.AcademicYearTerm_BreakToDate.HasValue Then
                    ' Formatted only when the break end date has a value; otherwise rString is
                    ' returned.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate)
                End If
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_BreakToDate", rString) = False Then
                Return XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the break end date is absent, regardless of
                            ' whether BreakFromDate has a value.
                            If Me.AcademicYearTerm_BreakToDate.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DefaultFirstSession is a non-nullable DateTime, so it follows the FromDate pattern rather
    ''' than the break-date pattern.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.DefaultFirstSession
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", rString) = False Then
                ' Produces text for any value, DateTime.MinValue included, because a non-nullable
                ' date has no HasValue guard.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_DefaultFirstSession)
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", rString) = False Then
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode the field is hidden only when its value equals
                            ' DateTime.MinValue.
                            If Me.AcademicYearTerm_DefaultFirstSession = Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DefaultSessions is a Byte count in the range 0 to 255 and has no _Formatted property, so
    ''' views receive only the raw number.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As System.Byte
        Get
            ' Design mode reports one session.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.AcademicYearTerm_AcademicYearTermLK?.DefaultSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_DefaultSessions", rString) = False Then
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return rString
        End Get
    End Property
    ''' <summary>
    ''' Like TermNo, a session count of zero is still shown in Edit mode, because no value check is
    ''' made for this field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BreakFromDate1 and BreakToDate1 form a second break range with the same nullable handling as
    ''' the first pair.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.BreakFromDate1
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", rString) = False Then
                ' The HasValue guard keeps an absent second-break start from being formatted.
                If Me.AcademicYearTerm_BreakFromDate1.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate1)
                End If
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", rString) = False Then
                Return XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the second break start is absent.
                            If Me.AcademicYearTerm_BreakFromDate1.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' End date of the second break range, read the same way as BreakToDate.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1 As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.BreakToDate1
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_BreakToDate1", rString) = False Then
                If Me.AcademicYearTerm_BreakToDate1.HasValue Then
                    ' Formatted only when the second break end has a value; otherwise rString is
                    ' returned.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate1)
                End If
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_BreakToDate1", rString) = False Then
                Return XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the second break end is absent,
                            ' independently of its start date.
                            If Me.AcademicYearTerm_BreakToDate1.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BreakFromDate2 and BreakToDate2 form a third break range that repeats the nullable pattern.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.BreakFromDate2
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", rString) = False Then
                If Me.AcademicYearTerm_BreakFromDate2.HasValue Then
                    ' The HasValue guard applies again, so a missing third-break start yields
                    ' rString instead of a formatted date.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate2)
                End If
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", rString) = False Then
                Return XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the third break start has no value.
                            If Me.AcademicYearTerm_BreakFromDate2.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' End date of the third break range; it is Nothing when no term record is linked.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2 As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.AcademicYearTerm_AcademicYearTermLK?.BreakToDate2
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted() As String
        Get
            Dim rString As String = ""
            If Me.UserGetFormattedValue("AcademicYearTerm_BreakToDate2", rString) = False Then
                If Me.AcademicYearTerm_BreakToDate2.HasValue Then
                    ' Formatted with the same dd-MMM-yy pattern and UI culture as every other date
                    ' property here.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate2)
                End If
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm_BreakToDate2", rString) = False Then
                Return XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return rString
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the third break end has no value.
                            If Me.AcademicYearTerm_BreakToDate2.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Unmatched hook results hide the field, the same fallback that ends every visibility
            ' getter in this class.
            Return False
        End Get
    End Property

#End Region

End Class
