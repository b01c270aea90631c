' Exposes read-only display properties on the invoice view model for two lookups, the academic
' year term and the debtor, mostly as sets of value, formatted text, label and visibility flag for
' each column. Each value getter reads its column through a null-conditional access on the lookup,
' so a missing lookup yields Nothing rather than an exception. Each companion property asks a user
' hook first (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and falls back to
' built-in behaviour only when the hook declines. The debtor lookup is filled by
' EnsureDebtor_DebtorLKLoadedAsync, which fetches it through a data proxy and then raises change
' notification so that the dependent debtor properties can be re-read.
Imports System.ComponentModel
Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Enums
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "Select Statements"



#End Region

#Region "Bootstrapper Header Properties"

#End Region

#Region "Model Properties"

#Region "Bootstrapper"

#Region "tblAcademicYearTerm"
    ''' <summary>
    ''' The attribute ties this property to the BreakFromDate column of tblAcademicYearTerm; the
    ''' value is Date? so that a term without this break can report Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate() As Date?
        Get
            ' In design mode no lookup exists, so a fixed sample is returned; the String is turned
            ' into the Date? return type by Visual Basic's implicit conversion.
            If IsDesignMode Then Return "01-Jan-2000"
            ' The ?. operator yields Nothing when the term lookup is absent, which the formatted
            ' and visible properties below treat as "no value".
            Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_BreakFromDate">AcademicYearTerm_BreakFromDate</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted() As String
        Get
            ' ProxyResult is filled by the hook through its by-reference argument and is used only
            ' when the hook returns True.
            Dim ProxyResult As String = ""
            ' A True result from the user hook wins outright, so custom formatting bypasses both
            ' the null check and the date pattern below.
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate", ProxyResult) Then Return ProxyResult
            ' Without this guard a missing date would go to String.Format; returning "" keeps an
            ' empty cell for terms with no break.
            If AcademicYearTerm_BreakFromDate Is Nothing Then Return ""
            ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
            ' "dd-MMM-yy" gives two-digit day, abbreviated month name in the UI language, and
            ' two-digit year.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_BreakFromDate">AcademicYearTerm_BreakFromDate</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label() As String
        Get
            ' The label hook is tried first in the same way as the formatted hook, keyed by the
            ' full prefixed property name.
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate", ProxyResult) Then Return ProxyResult
            ' The language key is the bare column name without the table prefix, so any
            ' translation stored under "BreakFromDate" applies here; the second argument is the
            ' fallback text.
            Return XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_BreakFromDate">BreakFromDate</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible() As Boolean
        Get
            ' Hide and Show from the hook are final; only Notspecified falls back to the data- and
            ' mode-based rule, and any other result drops to the Return True at the end.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in View and Update modes is an empty value hidden; in every other mode
                    ' the field stays visible so that it can still be shown even when blank.
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_BreakFromDate Is Nothing Then
                                ' A term with no BreakFromDate hides the field while viewing or
                                ' updating, e.g. View mode plus a Nothing value returns False
                                ' here.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            ' Reached when the hook said Notspecified and the data rule did not hide the field, or
            ' when the hook returned a value not listed above.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as BreakFromDate, bound to the BreakToDate column; nullable so that an absent
    ''' break end reads as Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate() As Date?
        Get
            ' Design-time sample date so that designers show a value without a loaded term.
            If IsDesignMode Then Return "01-Jan-2000"
            ' Nothing when the term lookup has not been set, which hides the field in View and
            ' Update modes.
            Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_BreakToDate">AcademicYearTerm_BreakToDate</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted() As String
        Get
            ' Formatting follows the same order as the other dates: hook, then empty-string for
            ' Nothing, then the culture-aware pattern.
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate", ProxyResult) Then Return ProxyResult
            ' The null check must come before String.Format so that an absent date becomes "" and
            ' not the output of formatting Nothing.
            If AcademicYearTerm_BreakToDate Is Nothing Then Return ""
            ' The month name follows the thread's UI culture, so the same date can render
            ' differently for users with different UI languages.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_BreakToDate">AcademicYearTerm_BreakToDate</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate", ProxyResult) Then Return ProxyResult
            ' Uses the shared "BreakToDate" translation key, with "Break To Date" returned when no
            ' translation is found.
            Return XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_BreakToDate">BreakToDate</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible() As Boolean
        Get
            ' The hook key is the full property name "AcademicYearTerm_BreakToDate", matching the
            ' key used by the label and formatted hooks.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' View and Update both hide an empty break end; insert or other modes fall
                        ' to the Case Else and keep it visible.
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_BreakToDate Is Nothing Then
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            ' Default result: visible unless one of the earlier branches returned False.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Unlike the break dates this property is a non-nullable Date, so "no value" shows up as
    ''' Date's default value rather than Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession() As Date
        Get
            ' The design-mode sample is converted to Date in the same way as the nullable dates
            ' above.
            If IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional read is narrowed to the non-nullable Date return type, so this
            ' line depends on that conversion succeeding when the lookup is absent.
            Return AcademicYearTerm_AcademicYearTermLK?.DefaultFirstSession
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_DefaultFirstSession">AcademicYearTerm_DefaultFirstSession</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted() As String
        Get
            ' The formatting hook is tried first; only when it declines does the raw date get
            ' formatted.
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", ProxyResult) Then Return ProxyResult
            ' No Nothing check is needed because the value is a non-nullable Date; a default Date
            ' formats as day 01, the first month, year 01 under this pattern.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_DefaultFirstSession">AcademicYearTerm_DefaultFirstSession</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", ProxyResult) Then Return ProxyResult
            ' Translation key "DefaultFirstSession" with "Default First Session" as fallback.
            Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_DefaultFirstSession">DefaultFirstSession</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible() As Boolean
        Get
            ' Same three-way hook decision as the other fields before any data-based rule applies.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In View and Update modes the field hides when it holds Date's default
                        ' value.
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_DefaultFirstSession = Nothing Then
                                ' "= Nothing" on a Date compares with Date's default value rather
                                ' than testing for a missing reference, so only the default date
                                ' hides the field.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            ' Any date other than the default, or any non-View/Update mode, leaves the field
            ' visible.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' A Byte count with no formatted companion property, so callers show the raw number.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions() As Byte
        Get
            ' Design mode shows 1 session so that designers have a non-zero value.
            If IsDesignMode Then Return 1
            ' The nullable result of the ?. access is narrowed to Byte to match the return type.
            Return AcademicYearTerm_AcademicYearTermLK?.DefaultSessions
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_DefaultSessions">AcademicYearTerm_DefaultSessions</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label() As String
        Get
            ' Label hook first; on False the language table is consulted.
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_DefaultSessions", ProxyResult) Then Return ProxyResult
            ' Shared key "DefaultSessions" with "Default Sessions" as the fallback text.
            Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_DefaultSessions">DefaultSessions</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible() As Boolean
        Get
            ' Only the hook can hide this field: with Notspecified the inner Select has just an
            ' empty Case Else, so the data and ViewMode never hide it.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' No branch for View or Update here, so a zero session count is still
                        ' shown.
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            ' Returned for Notspecified in every mode and for any unlisted hook result.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The first numbered break, read from BreakFromDate1; nullable so that an unused break slot
    ''' reads as Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Nothing when the lookup is absent or the term has no first extra break.
            Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate1
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_BreakFromDate1">AcademicYearTerm_BreakFromDate1</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            ' A hook override is taken as the final text, whatever the underlying date.
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", ProxyResult) Then Return ProxyResult
            ' An unused break slot renders as "" rather than being formatted.
            If AcademicYearTerm_BreakFromDate1 Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_BreakFromDate1">AcademicYearTerm_BreakFromDate1</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", ProxyResult) Then Return ProxyResult
            ' The language key carries the digit, "BreakFromDate1", so each numbered break can
            ' have its own translation.
            Return XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_BreakFromDate1">BreakFromDate1</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible() As Boolean
        Get
            ' Hook results Hide and Show are final; Notspecified defers to ViewMode and the data.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_BreakFromDate1 Is Nothing Then
                                ' Hidden only when viewing or updating a term with no
                                ' BreakFromDate1.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Reads BreakToDate1 through the same null-conditional lookup access.
            Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate1
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_BreakToDate1">AcademicYearTerm_BreakToDate1</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate1", ProxyResult) Then Return ProxyResult
            ' Empty slot gives "" so that formatting never sees Nothing.
            If AcademicYearTerm_BreakToDate1 Is Nothing Then Return ""
            ' Same "dd-MMM-yy" pattern and UI culture as every other date in this set, so all
            ' dates in the set render alike.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_BreakToDate1">AcademicYearTerm_BreakToDate1</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate1", ProxyResult) Then Return ProxyResult
            ' Fallback label "Break To Date 1" when no translation exists under "BreakToDate1".
            Return XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_BreakToDate1">BreakToDate1</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_BreakToDate1 Is Nothing Then
                                ' In View and Update modes an unset BreakToDate1 hides the field.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Second numbered break start, Nothing when absent.
            Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate2
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_BreakFromDate2">AcademicYearTerm_BreakFromDate2</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", ProxyResult) Then Return ProxyResult
            ' Guard against formatting Nothing for an unused second break.
            If AcademicYearTerm_BreakFromDate2 Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_BreakFromDate2">AcademicYearTerm_BreakFromDate2</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", ProxyResult) Then Return ProxyResult
            ' Own translation key "BreakFromDate2" with a numbered fallback label.
            Return XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_BreakFromDate2">BreakFromDate2</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_BreakFromDate2 Is Nothing Then
                                ' An empty second break start is hidden only when viewing or
                                ' updating.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Second numbered break end, read from the term lookup.
            Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate2
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_BreakToDate2">AcademicYearTerm_BreakToDate2</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate2", ProxyResult) Then Return ProxyResult
            ' A missing second break end gives "".
            If AcademicYearTerm_BreakToDate2 Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_BreakToDate2">AcademicYearTerm_BreakToDate2</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate2", ProxyResult) Then Return ProxyResult
            ' Fallback text "Break To Date 2" for the "BreakToDate2" key.
            Return XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_BreakToDate2">BreakToDate2</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_BreakToDate2 Is Nothing Then
                                ' An unset BreakToDate2 hides the field in View and Update modes.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Bound to the OpenOrganisationInvoicing column; nullable, so a term without this date reports
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Nothing when the term lookup is missing or the column is empty.
            Return AcademicYearTerm_AcademicYearTermLK?.OpenOrganisationInvoicing
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_OpenOrganisationInvoicing">AcademicYearTerm_OpenOrganisationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_OpenOrganisationInvoicing", ProxyResult) Then Return ProxyResult
            ' An empty date yields "" so that the cell is blank instead of showing formatted
            ' output.
            If AcademicYearTerm_OpenOrganisationInvoicing Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationInvoicing)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_OpenOrganisationInvoicing">AcademicYearTerm_OpenOrganisationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_OpenOrganisationInvoicing", ProxyResult) Then Return ProxyResult
            ' Label key "OpenOrganisationInvoicing"; the fallback splits the words with spaces.
            Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_OpenOrganisationInvoicing">OpenOrganisationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_OpenOrganisationInvoicing Is Nothing Then
                                ' In View or Update modes, no date means the field is hidden.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Read through the same null-conditional access as the other term columns.
            Return AcademicYearTerm_AcademicYearTermLK?.OpenIndividualInvoicing
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_OpenIndividualInvoicing">AcademicYearTerm_OpenIndividualInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_OpenIndividualInvoicing", ProxyResult) Then Return ProxyResult
            ' An absent date becomes "" before any formatting.
            If AcademicYearTerm_OpenIndividualInvoicing Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualInvoicing)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_OpenIndividualInvoicing">AcademicYearTerm_OpenIndividualInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_OpenIndividualInvoicing", ProxyResult) Then Return ProxyResult
            ' Fallback label "Open Individual Invoicing" when no translation is stored.
            Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_OpenIndividualInvoicing">OpenIndividualInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_OpenIndividualInvoicing Is Nothing Then
                                ' Hidden when viewing or updating a term without this date.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Nothing when the lookup is absent or the column holds no date.
            Return AcademicYearTerm_AcademicYearTermLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_OpenOrganisationApplicationInvoicing">AcademicYearTerm_OpenOrganisationApplicationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_OpenOrganisationApplicationInvoicing", ProxyResult) Then Return ProxyResult
            ' A missing date yields "" rather than formatted output.
            If AcademicYearTerm_OpenOrganisationApplicationInvoicing Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationApplicationInvoicing)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_OpenOrganisationApplicationInvoicing">AcademicYearTerm_OpenOrganisationApplicationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_OpenOrganisationApplicationInvoicing", ProxyResult) Then Return ProxyResult
            ' Translation key is the bare column name; the long fallback is used verbatim
            ' otherwise.
            Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_OpenOrganisationApplicationInvoicing">OpenOrganisationApplicationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_OpenOrganisationApplicationInvoicing Is Nothing Then
                                ' View and Update modes hide the field when the date is Nothing.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' The last term column in this set, read like the others.
            Return AcademicYearTerm_AcademicYearTermLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "AcademicYearTerm_OpenIndividualApplicationInvoicing">AcademicYearTerm_OpenIndividualApplicationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("AcademicYearTerm_OpenIndividualApplicationInvoicing", ProxyResult) Then Return ProxyResult
            ' Empty gives "", so the pattern below only ever sees a real date.
            If AcademicYearTerm_OpenIndividualApplicationInvoicing Is Nothing Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualApplicationInvoicing)
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "AcademicYearTerm_OpenIndividualApplicationInvoicing">AcademicYearTerm_OpenIndividualApplicationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("AcademicYearTerm_OpenIndividualApplicationInvoicing", ProxyResult) Then Return ProxyResult
            ' Fallback label "Open Individual Application Invoicing".
            Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "AcademicYearTerm_OpenIndividualApplicationInvoicing">OpenIndividualApplicationInvoicing</see>
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If AcademicYearTerm_OpenIndividualApplicationInvoicing Is Nothing Then
                                ' Hidden in View and Update modes when no date is set.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            Return True
        End Get
    End Property
#End Region

#Region "tblDebtor"

    ''' <summary>
    ''' Convenience overload so that callers can ensure the debtor lookup without passing a mask.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As System.Threading.Tasks.Task
        ' Passes -1 as the mask, the "all" value described on the other overload.
        Await EnsureDebtor_DebtorLKLoadedAsync(-1)
    End Function
    ''' <summary>
    ''' A cached lookup whose ID matches Debtor is reused; on failure the previous lookup stays.
    ''' IncludeDependantsMask: the dependants read with the lookup row (-1 all); the lookup row
    ''' read here has none.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync(IncludeDependantsMask As Integer) As System.Threading.Tasks.Task
        ' The cache check compares the loaded lookup's ID with the current Debtor, so changing
        ' Debtor forces a fresh fetch on the next call while repeated calls for the same debtor
        ' return at once.
        If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso Me.m_Debtor_DebtorLK.ID = Me.Debtor Then Exit Function
        ' UseMaster is passed through to the proxy, and the lookup is requested for the current
        ' Debtor value read at call time.
        Dim reply = Await New Tortenix.Xperios.DataProxy.DebtorProxy(UseMaster, False).DebtorLookupItemAsync(Me.Debtor)
        If Not reply.Success Then
            ' The error goes to the shared message display and the method returns without raising
            ' notifications, so bindings keep showing the old lookup.
            BaseViewModel.DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
            Exit Function
        End If
        ' The fetched model is wrapped in a new LKDebtorViewModel and stored in the backing field
        ' before any notification, so handlers reading Debtor_DebtorLK see the new lookup.
        Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
        ' Tells bindings to re-read Debtor_DebtorLK, which the Debtor_ properties below read
        ' through.
        RaisePropertyChanged(NameOf(Debtor_DebtorLK))
        ' Runs after the property-changed notification, so its handling sees the lookup already
        ' stored and announced.
        LookupPopulated(NameOf(Debtor_DebtorLK))
    End Function
    ''' <summary>
    ''' Tied to tblDebtor.AccountNo; the attribute records a maximum length of 30 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            ' Design-time placeholder text so that designers show a sample account number.
            If IsDesignMode Then Return "(AccountNo Value)"
            ' Reads through the Debtor_DebtorLK property, so it is Nothing until a lookup is
            ' present.
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "Debtor_AccountNo">AccountNo</see>
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            ' Label hook first, keyed by the prefixed name "Debtor_AccountNo".
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("Debtor_AccountNo", ProxyResult) Then Return ProxyResult
            ' The language key "AccountNo" is unprefixed, so it shares translations with any other
            ' AccountNo label.
            Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
        End Get
    End Property
    ''' <summary>
    ''' Provides Get Access To a Visible for <see cref = "Debtor_AccountNo">AccountNo</see>
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            ' Hide and Show are final; Notspecified uses the mode and the account number.
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewModes.View, FormViewModes.Update
                            'Use visible based on data
                            If Debtor_AccountNo = "" Then
                                ' Visual Basic's string "=" treats Nothing as equal to "", so both
                                ' a missing lookup and a blank account number hide the field in
                                ' View and Update modes.
                                Return False
                            End If
                        Case Else
                            'Use the Property result
                    End Select

            End Select

            ' Visible by default, including every mode other than View and Update.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Debtor Status
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            ' "C" is one of the three codes the formatted property maps to a name.
            If IsDesignMode Then Return "C"
            ' A single-character status code (MaxLength 1), or Nothing when the debtor lookup is
            ' absent.
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    ''' <summary>
    '''  Provides Get Access To a Formatted Value For <see cref = "Debtor_DebtorStatus">Debtor_DebtorStatus</see>
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            ' The formatting hook can replace the status text entirely.
            Dim ProxyResult As String = ""
            If UserGetFormattedValue("Debtor_DebtorStatus", ProxyResult) Then Return ProxyResult
            ' A missing status gives "" before the Select so that Nothing never reaches the code
            ' mapping.
            If Debtor_DebtorStatus Is Nothing Then Return ""
            ' Maps the stored code to a display word: "C" gives "Closed", "H" gives "Held", "N"
            ' gives "Normal".
            Select Case Debtor_DebtorStatus
                Case "C"
                    Return "Closed"
                Case "H"
                    Return "Held"
                Case "N"
                    Return "Normal"
                Case Else
                    ' Any other code, including an empty string, displays as blank rather than as
                    ' the raw code.
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Provides Get Access To a Label for <see cref = "Debtor_DebtorStatus">Debtor_DebtorStatus</see>
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            ' Label hook first; otherwise the translated "DebtorStatus" text.
            Dim ProxyResult As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", ProxyResult) Then Return ProxyResult
            ' Fallback "Debtor Status" when no translation exists under the key.
            Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
        End Get
    End Property
#End Region
#End Region

#End Region

End Class
