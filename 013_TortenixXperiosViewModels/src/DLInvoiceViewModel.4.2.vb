Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "AcademicYearTerm. Props"

    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            ' User code wins outright with Hide or Show; otherwise the view mode decides. This
            ' field has no Browse rule, so it shows in every mode unless user code hides it.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As Date
        Get
            ' A fixed placeholder in design mode lets the designer render without loading the
            ' term lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.FromDate
            Else
                ' Date is a value type, so Nothing here becomes Date.MinValue. The Browse
                ' check in the Visible property compares against that same value.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim rslt As String = ""
            ' A True result means user code put the text in rslt, and the built-in format is
            ' skipped.
            If Not UserGetFormattedValue("AcademicYearTerm_FromDate", rslt) Then
                ' The format gives a two-digit day, the month abbreviation in the current UI
                ' culture and a two-digit year, joined by hyphens.
                rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim rslt As String = ""
            ' User code may replace the label. Otherwise the text comes from XperiosLanguage
            ' under the key FromDate.
            If Not UserGetLabelDsc("AcademicYearTerm_FromDate", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            ' User code is asked first. Failing a Hide or Show, Browse hides an empty value
            ' and every other mode shows the field.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing on a Date compares as Date.MinValue. The field is hidden
                            ' in Browse when the value equals MinValue, which is what the
                            ' getter returns when no term lookup exists.
                            If Me.AcademicYearTerm_FromDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.ToDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_ToDate", rslt) Then
                rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_ToDate", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.AcademicYearTerm_ToDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As Date?
        Get
            ' Unlike the plain Date fields, Nothing here is a real null, so a term with no
            ' break stays empty.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.BreakFromDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate", rslt) Then
                ' Formats only when a break date exists, so a missing break gives an empty
                ' string. A nullable holding a value formats as its inner Date.
                If Me.AcademicYearTerm_BreakFromDate.HasValue Then
                    rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A null break date hides the field in Browse; other modes still
                            ' show it.
                            If Me.AcademicYearTerm_BreakFromDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.BreakToDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate", rslt) Then
                If Me.AcademicYearTerm_BreakToDate.HasValue Then
                    rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.AcademicYearTerm_BreakToDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.DefaultFirstSession
            Else
                ' Same as FromDate: with no term lookup this is Date.MinValue, not a null.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", rslt) Then
                rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Hides in Browse only when the value equals Date.MinValue.
                            If Me.AcademicYearTerm_DefaultFirstSession = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
        Get
            ' Design mode shows a count of one.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.DefaultSessions
            Else
                ' Byte is a value type, so with no term lookup this returns 0.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_DefaultSessions", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' No empty check here, so the session count is shown in Browse even when
                    ' it is 0.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.BreakFromDate1
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", rslt) Then
                ' As with BreakFromDate, no date means an empty string.
                If Me.AcademicYearTerm_BreakFromDate1.HasValue Then
                    rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A null date hides this field in Browse only.
                            If Me.AcademicYearTerm_BreakFromDate1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.BreakToDate1
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate1", rslt) Then
                ' An empty string when the term has no such break.
                If Me.AcademicYearTerm_BreakToDate1.HasValue Then
                    rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate1", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.AcademicYearTerm_BreakToDate1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.BreakFromDate2
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", rslt) Then
                ' An empty string when the term has no such break.
                If Me.AcademicYearTerm_BreakFromDate2.HasValue Then
                    rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.AcademicYearTerm_BreakFromDate2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpVM = AcademicYearTerm_AcademicYearTermLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.BreakToDate2
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate2", rslt) Then
                ' An empty string when the term has no such break.
                If Me.AcademicYearTerm_BreakToDate2.HasValue Then
                    rslt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate2", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.AcademicYearTerm_BreakToDate2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region

#Region "Debtor. Props"

    ''' <summary>
    ''' Loads the lookup by its property name through the base class. The Debtor_DebtorLK getter
    ''' starts this in the background whenever the cache is missing or stale.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        Await EnsureLookupLoadedAsync("Debtor_DebtorLK")
    End Function

    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' The getter never waits for the lookup. When the cached lookup is missing or
            ' belongs to another debtor, it starts a background load and returns the current
            ' cached value straight away. That value may be Nothing or the previous debtor's
            ' lookup. Every Debtor_ property reads through here, so they can show empty or
            ' stale values until loading ends.
            If Me.Debtor <> Nothing Then
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Me.Debtor Then
                    ' The task is neither awaited nor observed, so an exception from the load
                    ' never reaches this caller. Each read made while the IDs still differ
                    ' starts another load.
                    Task.Run(Async Function() As Task
                                 Await EnsureDebtor_DebtorLKLoadedAsync()
                             End Function)
                End If
            Else
                ' With Debtor at its default value the cache is dropped, so a lookup from an
                ' earlier debtor is never returned once Debtor is cleared.
                m_Debtor_DebtorLK = Nothing
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Assigning Nothing only clears the cache. Debtor keeps its value and nothing is
            ' flagged as modified.
            m_Debtor_DebtorLK = value
            If Me.m_Debtor_DebtorLK IsNot Nothing Then
                ' Debtor is written, and the record flagged, only when the ID actually
                ' differs. Re-assigning the same lookup leaves the modified state alone.
                If Me.Debtor <> Me.m_Debtor_DebtorLK.ID Then
                    Me.Debtor = Me.m_Debtor_DebtorLK.ID
                    ' An attached row flags its parent collection instead of itself. A
                    ' detached row sets its own Modified.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing while the debtor lookup is not loaded. Reading Debtor_DebtorLK may start
            ' that load.
            Return (Debtor_DebtorLK?.DisplayName)
        End Get
    End Property

    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Nothing while the debtor lookup is not loaded, which the Browse check below
            ' treats as empty.
            Return (Debtor_DebtorLK?.AccountNo)
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In VB a Nothing string compares equal to "", so a missing lookup
                            ' and a null or blank account number all hide the field in Browse.
                            If Me.Debtor_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' Design mode uses C, which the Formatted property shows as Closed.
            If Bootstrapper.IsDesignMode Then Return "C"
            Dim tmpVM = Debtor_DebtorLK
            If tmpVM IsNot Nothing Then
                Return tmpVM.DebtorStatus
            Else
                ' Nothing here, not "", when the debtor lookup is missing. Formatted and
                ' Visible both handle that case.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim rslt As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", rslt) Then
                ' These branches return directly. rslt is returned only when user code
                ' supplied the text.
                If Me.Debtor_DebtorStatus Is Nothing Then
                    Return ""
                Else
                    ' Status codes map to fixed texts, for example N to Normal. The comparison
                    ' is exact, so a lower-case code falls to Case Else.
                    Select Case Me.Debtor_DebtorStatus
                        Case "C"
                            Return "Closed"
                        Case "H"
                            Return "Held"
                        Case "N"
                            Return "Normal"
                        ' Any other code, including an empty one, shows as an empty string.
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim rslt As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", rslt) Then
                rslt = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return rslt
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing and "" compare equal here, so an unloaded lookup hides
                            ' the status in Browse.
                            If Me.Debtor_DebtorStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            ' Unlike the other Visible properties, this one has no view-mode rule. It shows in
            ' every mode unless user code returns Hide.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

#End Region

End Class
