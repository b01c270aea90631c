' Shows the applicant's linked debtor record as a set of read-only properties. Each field has a
' label, most have a visibility flag, and codes, dates and amounts also get a formatted string.
' Every value goes through Debtor_DebtorLK. Its getter compares the cached lookup's ID with Debtor
' and starts a background load when they differ, so each value property reads whatever lookup is
' cached at that moment. In design mode a value property returns a fixed sample instead. Labels,
' formatted strings and visibility first ask the hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and fall back to built-in rules only when a hook declines or answers
' USE_DEFAULT.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Holds the lookup view model that matches Debtor, kept in the backing field
    ''' m_Debtor_DebtorLK. The setter, the getter and the background load all share that field.
    ''' </summary>
    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Set(ByVal value As LKDebtorViewModel)
            ' The field is stored before any test, so assigning Nothing clears the cached lookup
            ' but leaves Debtor and the modified flags as they were.
            Me.m_Debtor_DebtorLK = value
            ' Debtor is rewritten only when it differs from the new lookup's ID or is still unset.
            ' Assigning a lookup whose ID already equals Debtor changes nothing and marks nothing
            ' as modified.
            If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso (Me.Debtor <> Me.m_Debtor_DebtorLK.ID OrElse Me.Debtor Is Nothing) Then
                ' Copying the lookup's ID into Debtor is what lets the getter's ID comparison
                ' match this lookup, so the getter does not start a load to replace it.
                Me.Debtor = Me.m_Debtor_DebtorLK.ID
                ' An attached item reports its change through ParentCollection.Modified rather
                ' than its own flag. A detached item has no collection to notify, so it sets its
                ' own Modified flag instead.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
        Get
            ' A load is needed only when Debtor has a value and the cache is empty or holds a
            ' different ID. With Debtor unset, nothing loads and the cached lookup is returned as
            ' it is.
            If Me.Debtor IsNot Nothing AndAlso (Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor) Then
                ' The load writes the backing field, not the property, so the setter logic
                ' never runs here. A completed load never changes Debtor and never sets Modified.
                Task.Run(Function() EnsureDebtor_DebtorLKLoaded())
            End If
            ' The getter does not wait for the load. The first read after Debtor changes returns
            ' Nothing or the previous lookup, and each read made while the IDs still differ starts
            ' another Task.Run. The properties below see the new debtor's values only on a read
            ' after the load has finished.
            Return Me.m_Debtor_DebtorLK
        End Get
    End Property

    ''' <summary>
    ''' Display name of the linked debtor, read straight from the lookup's DisplayName.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            ' In design mode the lookup is never read, so no load starts and the designer gets
            ' fixed placeholder text.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Reading Debtor_DebtorLK here can itself start the background load. Until that load
            ' completes, the result is Nothing.
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names column AccountNo of tblDebtor with a MaxLength of 30, while the property
    ''' itself only reads the value.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)> _
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AccountNo Value)"
            End If
            ' Returns Nothing when no lookup is cached. The view-mode test in
            ' Debtor_AccountNo_Visible treats that the same as an empty account number.
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.AccountNo
        End Get
    End Property
    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that hook returns True and fills s through its
    ''' ByRef argument. Otherwise GetTextString is asked for key AccountNo, with Account No passed
    ''' as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AccountNo", s) Then s = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages. UserCodeCheckVisibility can force NEVER or ALWAYS,
    ''' while USE_DEFAULT hands the decision to the view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    ' Only the view mode hides a field because it is empty. Every other mode shows
                    ' the field whatever it contains.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' VB string equality treats Nothing as equal to an empty string, so a
                            ' missing account number hides the field just as a blank one does.
                            ' Example: ViewMode view with Debtor_AccountNo Nothing gives False,
                            ' while the same value in any other mode gives True.
                            If Me.Debtor_AccountNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any answer from the hook other than NEVER, ALWAYS or USE_DEFAULT lands here and
                ' hides the field. Every _Visible property in this class follows the same rule.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The status is a one-character code, per MaxLength 1. Debtor_DebtorStatus_Formatted turns its
    ''' letters into words.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)> _
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time sample is C, which Debtor_DebtorStatus_Formatted turns into
                ' Closed, so the designer shows a mapped word rather than a raw code.
                Return "C"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DebtorStatus
        End Get
    End Property
    ''' <summary>
    ''' Turns the status code into a word unless UserGetFormattedValue supplies the text itself.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim s As String = ""
            ' When the hook returns True, the text it placed in s is returned unchanged and the
            ' mapping below is skipped.
            If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", s) Then
                If Me.Debtor_DebtorStatus Is Nothing Then
                    s = ""
                Else
                    ' The code must match exactly: C, H and N become Closed, Held and Normal. Any
                    ' other code yields an empty string, the same result as a status of Nothing.
                    Select Case Me.Debtor_DebtorStatus
                        Case "C"
                            s = "Closed"
                        Case "H"
                            s = "Held"
                        Case "N"
                            s = "Normal"
                        Case Else
                            s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtorStatus", s) Then s = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' In view mode a status of Nothing hides the field as well as an empty
                            ' one, because VB compares Nothing equal to "". An unrecognised code
                            ' still shows the field even though its formatted text is empty.
                            If Me.Debtor_DebtorStatus = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column, so the visibility rule has no empty value to test for.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowance")> _
    Public ReadOnly Property Debtor_DebtAllowance() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Return Nothing in a Boolean property yields False in VB. A debtor with no cached
            ' lookup therefore reads as having no debt allowance, which looks the same as a stored
            ' False.
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DebtAllowance
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowance", s) Then s = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowance_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    ' Under USE_DEFAULT both branches return True, so this field shows in every
                    ' view mode unless the hook answers NEVER or an unhandled value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date, so a missing lookup and a debtor without an allowance date both come
    ''' through as Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")> _
    Public ReadOnly Property Debtor_DebtAllowanceDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed sample date. Formatted as dd-MMM-yy in an English UI
                ' culture, it shows as 01-Jan-00.
                Return CDate("01-Jan-2000")
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DebtAllowanceDate
        End Get
    End Property
    ''' <summary>
    ''' Formatting happens only when the hook declines and a date is present. Otherwise the result
    ''' stays an empty string, never the text of a default date.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", s) Then
                If Me.Debtor_DebtAllowanceDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year. The month name comes from the thread's CurrentUICulture rather than
                    ' its CurrentCulture.
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", s) Then s = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' Date? is compared with Nothing using Is, so in view mode only a
                            ' missing date hides the field. Any real date keeps it visible.
                            If Me.Debtor_DebtAllowanceDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes can be up to 4000 characters and are passed through unchanged. An empty value or
    ''' Nothing hides them in view mode.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)> _
    Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label() As String
        Get
            Dim s As String = ""
            ' The fallback label text is Debt Allowance Notes, under key DebtAllowanceNotes.
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", s) Then s = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            If Me.Debtor_DebtAllowanceNotes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The direct-debit sort code comes from the lookup without any formatting. The attribute gives
    ''' it a MaxLength of 8.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)> _
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDSortCode Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim s As String = ""
            ' The fallback text passed to GetTextString here is DDSort Code, under key DDSortCode.
            If Not Me.UserGetLabelDsc("Debtor_DDSortCode", s) Then s = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' A sort code of Nothing, for example before the lookup has loaded,
                            ' hides the field in view mode just as an empty one does.
                            If Me.Debtor_DDSortCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Account number from the lookup, with a MaxLength of 8, returned as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)> _
    Public ReadOnly Property Debtor_DDAccountNo() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountNo Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountNo", s) Then s = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            If Me.Debtor_DDAccountNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Account name from the lookup, with a MaxLength of 60. In view mode it is hidden when empty
    ''' or Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)> _
    Public ReadOnly Property Debtor_DDAccountName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountName Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountName", s) Then s = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            If Me.Debtor_DDAccountName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Decimal amount. Return Nothing in a Decimal property yields 0, so a missing lookup reads
    ''' as a zero amount.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")> _
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time sample is 1, which the currency format below shows with the
                ' current culture's symbol and decimals, for example £1.00 under en-GB.
                Return 1
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DDAmount
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim s As String = ""
            ' Unlike the date fields, {0:c} is formatted without an explicit culture, so
            ' String.Format uses the thread's CurrentCulture rather than CurrentUICulture. A
            ' missing lookup is formatted as a zero currency amount, not as an empty string.
            If Not Me.UserGetFormattedValue("Debtor_DDAmount", s) Then s = String.Format("{0:c}", Me.Debtor_DDAmount)
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAmount", s) Then s = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' Zero hides the amount in view mode, so a stored zero and a lookup
                            ' that has not loaded yet look the same to the user.
                            If Me.Debtor_DDAmount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)> _
    Public ReadOnly Property Debtor_DDRef() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDRef Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label() As String
        Get
            Dim s As String = ""
            ' For DDRef the fallback default text is the key itself, DDRef.
            If Not Me.UserGetLabelDsc("Debtor_DDRef", s) Then s = EnsembleViewModel.GetTextString("DDRef", "DDRef")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            If Me.Debtor_DDRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date from the lookup, nullable like the allowance date, so Nothing means either no
    ''' lookup or no stored date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")> _
    Public ReadOnly Property Debtor_DDStartDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DDStartDate", s) Then
                If Me.Debtor_DDStartDate IsNot Nothing Then
                    ' Uses the same UI culture and dd-MMM-yy pattern as
                    ' Debtor_DebtAllowanceDate_Formatted, so the date fields in this class display
                    ' alike.
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDStartDate", s) Then s = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' In view mode a missing start date hides the field, and under other
                            ' modes it stays visible even when empty.
                            If Me.Debtor_DDStartDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gift aid agreement date from the lookup, following the same Nothing and design-mode rules as
    ''' the other date fields.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")> _
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", s) Then
                ' A date of Nothing leaves s empty. The formatted string is never built from a
                ' default date value.
                If Me.Debtor_GiftAidAgreementDate IsNot Nothing Then
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", s) Then s = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            If Me.Debtor_GiftAidAgreementDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here the attribute names tblContact, but the values still come from the same debtor
    ''' lookup object as the tblDebtor fields above.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public ReadOnly Property Debtor_ContactName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ContactName", s) Then s = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' A contact name of Nothing hides the field in view mode as well as an
                            ' empty one, because of VB's string comparison.
                            If Me.Debtor_ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")> _
    Public ReadOnly Property Debtor_Individual() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Nothing converts to False here, so a debtor whose lookup is not cached reads as not
            ' individual.
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.Individual
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Individual", s) Then s = EnsembleViewModel.GetTextString("Individual", "Individual")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    ' Like Debtor_DebtAllowance_Visible, this Boolean field stays visible under
                    ' USE_DEFAULT in every view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")> _
    Public ReadOnly Property Debtor_ContactCategory() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' Return Nothing in an Integer property yields 0. Debtor_ContactCategory_Visible
            ' treats 0 as no category and hides it in view mode.
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.ContactCategory
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ContactCategory", s) Then s = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' A category of 0 counts as unset. That covers both a stored 0 and a
                            ' lookup that has not loaded yet.
                            If Me.Debtor_ContactCategory = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title from the lookup, with a MaxLength of 10 per the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property Debtor_Title() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Title", s) Then s = EnsembleViewModel.GetTextString("Title", "Title")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            ' A title of Nothing or an empty title hides the field in view mode,
                            ' and any other mode shows it.
                            If Me.Debtor_Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name from the lookup, with a MaxLength of 30. Until the lookup loads it reads as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property Debtor_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label() As String
        Get
            Dim s As String = ""
            If Not Me.UserGetLabelDsc("Debtor_FirstName", s) Then s = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return s
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NEVER
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.view
                            If Me.Debtor_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name from the lookup, with a MaxLength of 30, and Nothing until the lookup loads.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property Debtor_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Me.Debtor_DebtorLK.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label() As String
        Get
            Dim s As String = ""
            ' The fallback label text is Last Name under key LastName, used only when
            ' UserGetLabelDsc returns False.
            If Not Me.UserGetLabelDsc("Debtor_LastName", s) Then s = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return s
        End Get
    End Property

End Class
