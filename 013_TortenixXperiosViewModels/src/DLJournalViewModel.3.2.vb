Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Each term field is read through AcademicYearTerm_AcademicYearTermLK, and VSEditor names the
    ''' table and column it maps to. Every field follows the same pattern: a value property, an
    ''' optional _Formatted text, a _Label with user override, and a _Visible rule.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")> Public ReadOnly Property AcademicYearTerm_TermNo() As Byte
        Get
            ' When the term lookup is Nothing, ?. yields Nothing, which becomes 0 in the Byte
            ' return type, so "no term" and term 0 cannot be told apart.
            If Bootstrapper.IsDesignMode Then Return 1 Else Return AcademicYearTerm_AcademicYearTermLK?.TermNo
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim ValueDesc As String = ""
            ' A user label is tried first under the field-specific key. Only when none is supplied
            ' (the call returns False) does the shared language key apply, with the English text
            ' as its default.
            If UserGetLabelDsc("AcademicYearTerm_TermNo", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return ValueDesc
        End Get
    End Property

    ''' <summary>
    ''' Visibility order: an explicit user rule (Hide or Show) wins. Auto then depends on the view
    ''' mode and, for most fields, on whether the value is empty.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                ' Nothing in a Boolean property is False, so Unknown hides the field just as Hide
                ' does.
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Byte fields have no empty test, so in list view the Auto rule shows them
                    ' even when the value is 0. Both branches return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return True
                    Return True
            End Select
            ' This is reached only for a visibility value outside the four cases, and it hides the
            ' field.
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "FromDate")> Public ReadOnly Property AcademicYearTerm_FromDate() As Date
        Get
            ' When the lookup is Nothing, the Date return type turns the Nothing into
            ' Date.MinValue (year 1). Design mode returns a fixed placeholder instead.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.FromDate
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim ValueDesc As String = ""
            ' A user-supplied formatted value replaces the built-in date format entirely. The
            ' culture and pattern below apply only when the call returns False.
            If UserGetFormattedValue("AcademicYearTerm_FromDate", ValueDesc) = False Then
                ' Formatting follows the UI culture. For example, the 7th of March in an English
                ' culture gives "07-Mar-" plus the last two digits of the year. With no term
                ' loaded the value is Date.MinValue, which formats as "01-Jan-01".
                ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_FromDate", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' For a non-nullable Date, = Nothing compares against Date.MinValue, so list
                    ' view hides the field when the term lookup is missing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_FromDate = Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "ToDate")> Public ReadOnly Property AcademicYearTerm_ToDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.ToDate
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_ToDate", ValueDesc) = False Then
                ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_ToDate", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_ToDate = Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakFromDate")> Public ReadOnly Property AcademicYearTerm_BreakFromDate() As Date?
        Get
            ' Break dates are nullable, so a missing lookup and an unset break both give Nothing
            ' here. Nothing is never turned into Date.MinValue.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate", ValueDesc) = False Then
                ' Without this HasValue test an unset break would format as an empty string
                ' anyway. The test keeps ValueDesc at "" explicitly when there is no user
                ' override.
                If AcademicYearTerm_BreakFromDate.HasValue Then
                    ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
                End If
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Nullable dates use Is Nothing, so list view hides only unset breaks. A break
                    ' stored as Date.MinValue would still show.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_BreakFromDate Is Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate")> Public ReadOnly Property AcademicYearTerm_BreakToDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate", ValueDesc) = False Then
                If AcademicYearTerm_BreakToDate.HasValue Then
                    ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
                End If
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_BreakToDate Is Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")> Public ReadOnly Property AcademicYearTerm_DefaultFirstSession() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.DefaultFirstSession
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", ValueDesc) = False Then
                ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_DefaultFirstSession = Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "DefaultSessions")> Public ReadOnly Property AcademicYearTerm_DefaultSessions() As Byte
        Get
            ' As with TermNo, a missing lookup gives 0 sessions, and the visibility rule below
            ' still shows it in list view.
            If Bootstrapper.IsDesignMode Then Return 1 Else Return AcademicYearTerm_AcademicYearTermLK?.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_DefaultSessions", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")> Public ReadOnly Property AcademicYearTerm_BreakFromDate1() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate1
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", ValueDesc) = False Then
                If AcademicYearTerm_BreakFromDate1.HasValue Then
                    ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
                End If
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_BreakFromDate1 Is Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate1")> Public ReadOnly Property AcademicYearTerm_BreakToDate1() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate1
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate1", ValueDesc) = False Then
                If AcademicYearTerm_BreakToDate1.HasValue Then
                    ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
                End If
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate1", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_BreakToDate1 Is Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")> Public ReadOnly Property AcademicYearTerm_BreakFromDate2() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate2
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", ValueDesc) = False Then
                If AcademicYearTerm_BreakFromDate2.HasValue Then
                    ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
                End If
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_BreakFromDate2 Is Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate2")> Public ReadOnly Property AcademicYearTerm_BreakToDate2() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" Else Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate2
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate2", ValueDesc) = False Then
                If AcademicYearTerm_BreakToDate2.HasValue Then
                    ValueDesc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
                End If
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate2", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(AcademicYearTerm_BreakToDate2 Is Nothing, False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The cached lookup must match Debtor by ID, and the getter and setter keep that pairing. A
    ''' mismatched cache triggers a reload rather than being returned as current.
    ''' </summary>
    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            ' Debtor = Nothing = False parses as (Debtor = Nothing) = False, so this branch runs
            ' only when a debtor is set and the cached lookup is missing or belongs to a different
            ' ID. The load is started with Task.Run and is not awaited, so this read returns the
            ' old cached value, or Nothing. Every read that finds a mismatch queues another load.
            If Debtor = Nothing = False AndAlso (m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK?.ID <> Debtor) Then
                Task.Run(Async Function()
                             Await EnsureDebtor_DebtorLKLoadedAsync()
                         End Function)
            ElseIf Debtor = Nothing Then
                m_Debtor_DebtorLK = Nothing
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            ' Debtor is written and Modified raised only when the new lookup has a different ID.
            ' Assigning the same debtor changes nothing. Assigning Nothing clears the cache but
            ' leaves Debtor as it was, so the next read starts a reload of that debtor.
            If (m_Debtor_DebtorLK Is Nothing = False AndAlso Debtor <> m_Debtor_DebtorLK.ID) Then
                Debtor = m_Debtor_DebtorLK.ID
                ' An attached row reports the change on its parent collection instead of on
                ' itself, so the collection's Modified flag is the one that records the edit.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set

    End Property

    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            ' Reading DisplayName goes through the Debtor_DebtorLK getter, so binding this field
            ' can start the background load. It shows Nothing until the cache holds the matching
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)" Else Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 on AccountNo is declared for the editor. This property only reads the value
    ''' from the lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)> Public ReadOnly Property Debtor_AccountNo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)" Else Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("Debtor_AccountNo", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown : Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The VB = operator treats a Nothing string as equal to "", so in list view
                    ' both a missing lookup and an empty account number hide the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then Return If(Debtor_AccountNo = "", False, True)
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DebtorStatus is a single-character code with MaxLength 1. The _Formatted property maps it to
    ''' its display text.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)> Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C" Else Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim ValueDesc As String = ""
            If UserGetFormattedValue("Debtor_DebtorStatus", ValueDesc) = False Then
                ' Select Case uses the same string equality, so Case Nothing also catches "". Only
                ' the codes C, H and N map to a text. Any other code shows blank. These texts are
                ' fixed English and do not go through the language lookup.
                Select Case Debtor_DebtorStatus
                    Case Nothing : ValueDesc = ""
                    Case "C" : ValueDesc = "Closed"
                    Case "H" : ValueDesc = "Held"
                    Case "N" : ValueDesc = "Normal"
                    Case Else : ValueDesc = ""
                End Select
            End If
            Return ValueDesc
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim ValueDesc As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", ValueDesc) = False Then
                ValueDesc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return ValueDesc
        End Get
    End Property

End Class
