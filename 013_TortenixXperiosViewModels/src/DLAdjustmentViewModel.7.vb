' Exposes read-only columns of the academic year term held in AcademicYearTerm_AcademicYearTermLK,
' each read by casting that lookup object to LKAcademicYearTermViewModel and returning one of its
' members. Most columns come as a set: the value, a _Label caption, a _Visible flag and, for
' dates, a _Formatted display string. Each companion first asks a user-code hook (UserGetLabelDsc,
' UserCodeCheckVisibility or UserGetFormattedValue) and computes its built-in default only when
' the hook gives no answer. These properties keep no state of their own, so each read re-reads the
' lookup and casts again. In design mode the value getters return fixed values without reading the
' lookup.
Imports Tortenix.Xperios.core
Imports Tortenix.Xperios.dataproxy
Imports System.Threading


Partial Public Class DLAdjustmentViewModel


    ''' <summary>
    ''' Caption for the term description. UserGetLabelDsc fills label_dsc by reference and returns
    ''' True when user code supplies a caption. Only when it returns False is the localized text
    ''' fetched from XperiosLanguage under the key AcademicYearTermDsc, with the English caption
    ''' passed as the second argument.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            ' Starts as an empty string, so a hook that returns True without assigning a caption
            ' produces an empty caption rather than Nothing.
            Dim label_dsc = ""

            ' The hook is keyed by the prefixed name AcademicYearTerm_AcademicYearTermDsc, while
            ' the language table is keyed by the bare column name, so an override and a
            ' translation are looked up under different keys.
            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return label_dsc
        End Get
    End Property


    ''' <summary>
    ''' Visibility is settled in tiers. An explicit Hide or Show from user code wins outright.
    ''' Notspecified falls through to the default rule below. Any other enum value reaches Case Else
    ''' and hides the column.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only in search-result mode can an empty value hide the column. In every
                    ' other view mode the Notspecified branch leaves the Select without returning
                    ' and reaches the final Return True.
                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' VB string equality treats Nothing as equal to an empty string, so a
                        ' missing description hides the column just as an empty one does.
                        If AcademicYearTerm_AcademicYearTermDsc = "" Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            ' Reached only through the Notspecified branch when the column was not hidden, since
            ' the other cases all return inside the Select.
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Academic year of the linked term. In design mode a fixed Guid is parsed and returned, so the
    ''' designer never evaluates the lookup. At run time the value comes from the lookup object.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local, so the null test and the cast below act on
                ' the same object.
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    ' Guid is a value type, so Return Nothing yields the Guid type's default value
                    ' rather than a null reference, and callers always receive a Guid.
                    Return Nothing
                Else
                    ' CType throws InvalidCastException if the lookup object is of another type. A
                    ' null lookup never gets here because of the test above.
                    Return CType(fkvm, LKAcademicYearTermViewModel).AcademicYear
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the academic year, keyed AcademicYearTerm_AcademicYear for user code and
    ''' AcademicYear for the language table.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYear", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return label_dsc
        End Get
    End Property


    ''' <summary>
    ''' This flag has no search-result rule, so Notspecified always shows the column. There is no
    ''' Case Else, so any other enum value leaves the Select and the getter ends without a Return.
    ''' In VB that yields False, the Boolean default.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim t = Me.ViewMode
                    Return True
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Term number as a Byte. Design mode returns 1, and at run time the number is read from the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    ' Nothing converted to Byte is 0, so callers see a term number of 0 when no
                    ' term is linked.
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).TermNo
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the term number, keyed AcademicYearTerm_TermNo for user code and TermNo for
    ''' translation.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_TermNo", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return label_dsc
        End Get
    End Property


    ''' <summary>
    ''' Same shape as the academic year flag. With Notspecified there is no emptiness test, so a
    ''' missing term still shows its TermNo column as 0. Unlisted enum values end the getter with
    ''' the Boolean default False.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim t = Me.ViewMode
                    Return True
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Term start date. Date is a value type, so without a lookup Return Nothing gives
    ''' Date.MinValue rather than null, and the FromDate display and visibility members both depend
    ''' on that value. CDate parses the design-mode literal using the current culture's settings.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).FromDate
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Display text for the start date. A user-code formatter wins when UserGetFormattedValue
    ''' returns True. Otherwise the date is written with the pattern dd-MMM-yy, giving a two-digit
    ''' day, an abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_FromDate", formatted_value) Then
                ' The current UI culture is passed explicitly, so the month abbreviation follows
                ' the display language rather than the thread's formatting culture. Because the
                ' value is never null, a missing term is still formatted, as Date.MinValue,
                ' instead of producing an empty string as the nullable dates do.
                formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for the start date, keyed AcademicYearTerm_FromDate for user code and FromDate for
    ''' translation.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_FromDate", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return label_dsc
        End Get
    End Property


    ''' <summary>
    ''' Follows the same tiered rule as the description flag, with Date.MinValue taking the place of
    ''' the empty value.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue. That is
                        ' exactly what AcademicYearTerm_FromDate returns when no term is linked,
                        ' so a search result hides the column for a missing term.
                        If AcademicYearTerm_FromDate = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' Term end date, read like FromDate and likewise Date.MinValue without a lookup. Nothing here
    ''' compares it with the start date, so the pair is passed on exactly as the lookup holds it.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).ToDate
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Formats ToDate with the same UI-culture dd-MMM-yy pattern as the start date, so a missing
    ''' term is shown as formatted Date.MinValue rather than left blank.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_ToDate", formatted_value) Then
                formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for the end date. The user-code key is AcademicYearTerm_ToDate and the translation
    ''' key is ToDate.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_ToDate", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return label_dsc
        End Get
    End Property


    ''' <summary>
    ''' In search-result mode the column is hidden when ToDate equals Date.MinValue. Other modes
    ''' show it unless user code decides otherwise, and unlisted enum values hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        If AcademicYearTerm_ToDate = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' BreakFromDate as a nullable Date. Here Return Nothing gives a null value, so a missing term
    ''' and a term with no break start both read as empty. Design mode still returns a fixed date.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).BreakFromDate
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' For nullable dates the default text is built only when a value exists. Otherwise
    ''' formatted_value keeps its initial empty string, so the built-in path returns an empty
    ''' string, never Nothing.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate", formatted_value) Then
                If AcademicYearTerm_BreakFromDate.HasValue Then
                    ' String.Format receives the Nullable itself. Boxing a Nullable that holds a
                    ' value boxes the underlying Date, so the dd-MMM-yy pattern applies as it does
                    ' for the non-nullable dates.
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for BreakFromDate, keyed with the AcademicYearTerm_ prefix for user code and without
    ''' it for translation.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' HasValue is the emptiness test for nullable columns, the counterpart of
                        ' the Date.MinValue comparison used for FromDate and ToDate.
                        If Not AcademicYearTerm_BreakFromDate.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' BreakToDate, nullable like BreakFromDate. No check here ties the two together, so either may
    ''' be null on its own.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).BreakToDate
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string when BreakToDate has no value. Otherwise it returns the UI-culture
    ''' dd-MMM-yy text, unless user code supplies its own.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate", formatted_value) Then
                If AcademicYearTerm_BreakToDate.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for BreakToDate, with Break To Date as the English text handed to the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' A null BreakToDate hides this column in search results even when
                        ' BreakFromDate has a value, because each flag tests only its own column.
                        If Not AcademicYearTerm_BreakToDate.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' DefaultFirstSession, a non-nullable Date like FromDate, so it falls back to Date.MinValue
    ''' when no term is linked.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).DefaultFirstSession
                End If

            End If
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", formatted_value) Then
                ' Without a user-code override, a missing term yields the formatted Date.MinValue
                ' here, as with the start and end dates.
                formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for DefaultFirstSession, translated under its bare column name.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' Date.MinValue is the empty marker tested in search-result mode, matching
                        ' what the value getter returns with no lookup.
                        If AcademicYearTerm_DefaultFirstSession = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' DefaultSessions as a Byte. It is 1 in design mode and 0 when no term is linked, because
    ''' Nothing converts to 0.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).DefaultSessions
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for DefaultSessions. The user-code key carries the AcademicYearTerm_ prefix and the
    ''' translation key does not.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_DefaultSessions", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return label_dsc
        End Get
    End Property


    ''' <summary>
    ''' Like the TermNo flag, this one applies no search-result test, so a count of 0 is still
    ''' shown. An enum value outside the three listed ends the getter with False.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim t = Me.ViewMode
                    Return True
            End Select

        End Get
    End Property


    ''' <summary>
    ''' BreakFromDate1, another nullable date read from the lookup. Its companions follow the
    ''' BreakFromDate pattern under their own keys.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).BreakFromDate1
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string when BreakFromDate1 is null. Otherwise it is formatted with the UI
    ''' culture unless user code overrides it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", formatted_value) Then
                If AcademicYearTerm_BreakFromDate1.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption keyed BreakFromDate1 for translation, with Break From Date 1 as the English text.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' A null BreakFromDate1 hides the column in search results only.
                        If Not AcademicYearTerm_BreakFromDate1.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' BreakToDate1, nullable. No ordering against BreakFromDate1 is enforced here.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).BreakToDate1
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string for a null BreakToDate1, and dd-MMM-yy text otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate1", formatted_value) Then
                If AcademicYearTerm_BreakToDate1.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for BreakToDate1, with the prefixed key for user code and the bare key for
    ''' translation.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate1", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' In search-result mode, HasValue decides whether BreakToDate1 is shown.
                        If Not AcademicYearTerm_BreakToDate1.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' BreakFromDate2, nullable, read through the same lookup-and-cast path as the other break
    ''' dates.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).BreakFromDate2
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Formats BreakFromDate2 only when it has a value, so a null date gives an empty string.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", formatted_value) Then
                If AcademicYearTerm_BreakFromDate2.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for BreakFromDate2, with Break From Date 2 as the English text.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' A null BreakFromDate2 hides the column in search results. Other modes
                        ' show it when user code does not decide.
                        If Not AcademicYearTerm_BreakFromDate2.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' BreakToDate2, nullable. It is checked independently of BreakFromDate2.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).BreakToDate2
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string for a null BreakToDate2, and UI-culture dd-MMM-yy text otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate2", formatted_value) Then
                If AcademicYearTerm_BreakToDate2.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for BreakToDate2, looked up first through the user-code hook.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate2", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' HasValue on BreakToDate2 is the search-result emptiness test.
                        If Not AcademicYearTerm_BreakToDate2.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' OpenOrganisationInvoicing from the term, nullable. Design mode returns the same fixed date
    ''' as the other date columns.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).OpenOrganisationInvoicing
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Produces an empty string when OpenOrganisationInvoicing is null and no user-code formatter
    ''' answers.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_OpenOrganisationInvoicing", formatted_value) Then
                If AcademicYearTerm_OpenOrganisationInvoicing.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationInvoicing)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for OpenOrganisationInvoicing, with Open Organisation Invoicing as the English text.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_OpenOrganisationInvoicing", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' In search results a null OpenOrganisationInvoicing hides the column.
                        If Not AcademicYearTerm_OpenOrganisationInvoicing.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' OpenIndividualInvoicing, nullable, read through the same lookup and cast as the other
    ''' invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).OpenIndividualInvoicing
                End If

            End If
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_OpenIndividualInvoicing", formatted_value) Then
                ' HasValue guards the default formatting, so a null date leaves the string empty.
                If AcademicYearTerm_OpenIndividualInvoicing.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualInvoicing)
                End If
            End If

            Return formatted_value
        End Get
    End Property


    ''' <summary>
    ''' Caption for OpenIndividualInvoicing, with the prefixed key for user code and the bare key
    ''' for translation.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label As String
        Get
            Dim label_dsc = ""

            If Not UserGetLabelDsc("AcademicYearTerm_OpenIndividualInvoicing", label_dsc) Then
                label_dsc = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return label_dsc
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewMode.SearchResult Then
                        ' A null OpenIndividualInvoicing hides the column in search-result mode.
                        ' An explicit Show from user code still overrides this.
                        If Not AcademicYearTerm_OpenIndividualInvoicing.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' OpenOrganisationApplicationInvoicing, a nullable date read from the lookup like the other
    ''' invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim fkvm = AcademicYearTerm_AcademicYearTermLK
                If fkvm Is Nothing Then
                    Return Nothing
                Else
                    Return CType(fkvm, LKAcademicYearTermViewModel).OpenOrganisationApplicationInvoicing
                End If

            End If
        End Get
    End Property


    ''' <summary>
    ''' Formatted text for OpenOrganisationApplicationInvoicing, empty when the date is null. Each
    ''' read calls the value getter, which repeats the lookup and cast.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim formatted_value = ""

            If Not UserGetFormattedValue("AcademicYearTerm_OpenOrganisationApplicationInvoicing", formatted_value) Then
                If AcademicYearTerm_OpenOrganisationApplicationInvoicing.HasValue Then
                    formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationApplicationInvoicing)
                End If
            End If

            Return formatted_value
        End Get
    End Property


End Class
