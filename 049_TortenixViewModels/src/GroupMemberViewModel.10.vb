' Exposes read-only, bindable fields from two looked-up records on a group member: an audition
' applicant and a debtor. Each field comes as a family of properties: the raw value read from the
' lookup object, an optional _Formatted text, a _Label caption and a _Visible flag. Label, format
' and visibility first ask the overridable User* hooks and only fall back to built-in defaults
' when the hook declines. Debtor values all flow through Debtor_DebtorLK, which loads the debtor
' in the background and raises a change notification when the record arrives, so bindings re-read
' every dependent property. In design mode each value getter returns a fixed placeholder instead
' of touching the lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region " AuditionApplicant_AuditionApplicantLK "

    ' Attribute pass through properties for AuditionApplicant_LastName
    Public ReadOnly Property AuditionApplicant_LastName_Visible As Boolean
        Get
            ' The hook picks the mode: Hide and Show are absolute. Smart hides the field only in
            ' Basic view when it has nothing to show. If the hook returns a value outside these
            ' three cases, no branch returns and the Boolean getter yields its default of False.
            Select Case UserCodeCheckVisibility("AuditionApplicant_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' lookup and an empty surname both hide the field in Basic view.
                        Return If(AuditionApplicant_LastName = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for AuditionApplicant_BlockAllCommunication
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication As Boolean
        Get
            ' Designers get a fixed value so the page can render without any lookup object or data
            ' access.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim obj = AuditionApplicant_AuditionApplicantLK
                If obj Is Nothing Then
                    ' For a Boolean property, Return Nothing converts to False, so a missing
                    ' applicant lookup reads the same as "communication not blocked".
                    Return Nothing
                End If
                Return obj.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label As String
        Get
            Dim result = ""
            ' A True reply from the hook keeps result as the hook left it. Only a False reply
            ' triggers the text lookup, with the English caption as the fallback.
            If Not UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", result) Then
                result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Both Smart branches return True, so in Smart mode this flag is always shown
                ' whatever its value; only an explicit Hide from the hook removes it.
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for AuditionApplicant_TransValue
    <VSEditor("", "TransValue")>
    Public ReadOnly Property AuditionApplicant_TransValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The design-time value is 1 rather than 0, so the Smart visibility rule below
                ' keeps the field visible in a designer.
                Return 1
            Else
                Dim obj = AuditionApplicant_AuditionApplicantLK
                If obj Is Nothing Then
                    ' For a Decimal property, Nothing becomes 0. With no applicant lookup the
                    ' value is therefore indistinguishable from a real zero, and the Smart rule
                    ' hides it in Basic view.
                    Return Nothing
                End If
                Return obj.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("AuditionApplicant_TransValue", result) Then
                ' Without a format provider, "{0:c}" uses the current thread culture's currency
                ' settings, so 12.5 renders as, for example, £12.50 or $12.50 depending on the
                ' machine.
                result = String.Format("{0:c}", AuditionApplicant_TransValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AuditionApplicant_TransValue", result) Then
                result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_TransValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' A zero amount counts as empty: 0 hides in Basic view, while any non-zero
                        ' value, including a negative one, shows.
                        Return If(AuditionApplicant_TransValue = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for AuditionApplicant_PaidValue
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property AuditionApplicant_PaidValue As Decimal
        Get
            ' Mirrors TransValue: placeholder 1 in design mode, otherwise the lookup's PaidValue,
            ' or 0 when no lookup exists.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim obj = AuditionApplicant_AuditionApplicantLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.PaidValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook may supply its own text; otherwise the amount is formatted as currency in the
    ''' current culture, so a missing lookup shows as a zero amount, not a blank.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("AuditionApplicant_PaidValue", result) Then
                result = String.Format("{0:c}", AuditionApplicant_PaidValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PaidValue_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("AuditionApplicant_PaidValue", result) Then
                result = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In Basic view, Smart mode hides a zero paid amount; in any other view the field is shown
    ''' regardless of value.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PaidValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        Return If(AuditionApplicant_PaidValue = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_DebtorLK "

    ''' <summary>
    ''' Cached lookup of the debtor referenced by the Debtor key. The getter never waits: it returns
    ''' whatever is cached now (possibly Nothing or a record for an older key) and refreshes the
    ''' cache asynchronously. Every Debtor_* pass-through property reads through here.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' With no Debtor key nothing is fetched, and any previously cached record is still
            ' returned as is.
            If Debtor.HasValue Then
                ' A reload is needed when nothing is cached yet or the cached record's ID no
                ' longer matches the key. Until a reply lands, every read that finds a mismatch
                ' starts another lookup.
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                    ' The lookup runs on a thread-pool task, so the field assignment and the
                    ' notification below happen off the calling thread.
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Dim reply = Await New Tortenix.DataProxy.DebtorProxy().DebtorLookupItemAsync(Debtor.Value, False)
                                                        ' A failed reply leaves the cache untouched and
                                                        ' raises no notification, so the old value or
                                                        ' Nothing keeps being returned.
                                                        If reply.Success Then
                                                            m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
                                                            ' Notifying Debtor_DebtorLK lets bindings re-read
                                                            ' it. Because this is the only notification raised
                                                            ' here, the Debtor_* pass-through properties refresh
                                                            ' only if their bindings also depend on this one.
                                                            RaisePropertyChanged("Debtor_DebtorLK")
                                                        End If
                                                    End Function)
                End If
            End If
            ' On the first read for a new key this is usually still the old value; the fresh
            ' record shows up only after the change notification.
            Return m_Debtor_DebtorLK
        End Get
        Set(ByVal value As LKDebtorViewModel)
            ' The cache is replaced first, so even a value that matches the current key is kept.
            ' Assigning Nothing clears the cache without touching Debtor, and the next get will
            ' fetch again if a key exists.
            m_Debtor_DebtorLK = value
            ' The Is Nothing test is needed because comparing a Nothing Debtor with an ID gives
            ' Nothing, which OrElse treats as False. Example: Debtor Nothing and ID 42 gives
            ' Nothing <> 42, which is Nothing, so only the second clause makes the condition true.
            If m_Debtor_DebtorLK IsNot Nothing AndAlso (Debtor <> m_Debtor_DebtorLK.ID OrElse Debtor Is Nothing) Then
                ' Copying the ID keeps the key and the cache in step, so the next get sees
                ' matching IDs and does not reload.
                Debtor = m_Debtor_DebtorLK.ID

                'If this is a persistent property
                If Attached Then
                    ' When attached to a collection, the change is recorded on the parent
                    ' collection; a detached member flags itself as modified instead.
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ' Attribute pass through properties for Debtor_DisplayName
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            ' Each Debtor_* value below reads Debtor_DebtorLK once and may therefore trigger the
            ' background lookup described above.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    ' A Nothing string is returned while the debtor is not loaded, so bound text
                    ' shows blank until the lookup completes.
                    Return Nothing
                End If
                Return obj.DisplayName
            End If
        End Get
    End Property

    ' Attribute pass through properties for Debtor_AccountNo
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            ' MaxLength on the editor attribute gives the column limits for this field; the getter
            ' itself neither trims nor checks length.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(AccountNo Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.AccountNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label key drops the Debtor_ prefix, so "AccountNo" is the text looked up, with "Account
    ''' No" as the fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", result) Then
                result = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            ' Like every visibility property here, the hook's name argument matches the property
            ' name without its _Visible suffix.
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' Both a Nothing account number (debtor not yet loaded) and an empty one
                        ' compare equal to "" and hide the field in Basic view.
                        Return If(Debtor_AccountNo = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DebtorStatus
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The design placeholder "C" is one of the three codes the formatted property knows,
            ' so a designer shows "Closed".
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "C"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DebtorStatus
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", result) Then
                ' A Nothing status (no debtor loaded) gives an empty string rather than an error
                ' from the Select below.
                If Debtor_DebtorStatus Is Nothing Then
                    result = ""
                Else
                    ' The comparison is exact and case-sensitive under the default text
                    ' comparison: "N" gives "Normal", while "n" or any other code falls to Case
                    ' Else and shows blank.
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            result = "Closed"
                        Case "H"
                            result = "Held"
                        Case "N"
                            result = "Normal"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", result) Then
                result = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' A Nothing status and an empty status both equal "" here, so in Basic
                        ' view the field hides until the debtor has loaded.
                        Return If(Debtor_DebtorStatus = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DebtAllowance
    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            ' A False placeholder keeps the design view on the unchecked state.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    ' As a Boolean, Nothing becomes False, so an unloaded debtor reads as having
                    ' no debt allowance.
                    Return Nothing
                End If
                Return obj.DebtAllowance
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowance_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowance", result) Then
                result = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both Smart branches return True, so this flag stays visible unless the hook explicitly hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DebtAllowanceDate
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' CDate parses the literal using the current culture's date rules; it gives the
                ' designer a non-null date so the formatted and Smart rules show something.
                Return CDate("01-Jan-2000")
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                ' The nullable date passes through unchanged; an unloaded debtor and a debtor with
                ' no date both give Nothing.
                Return obj.DebtAllowanceDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", result) Then
                ' With no date the result stays "", so the formatter is never called with Nothing.
                If Debtor_DebtAllowanceDate.HasValue Then
                    ' The culture here is CurrentUICulture, not CurrentCulture as used for the
                    ' currency fields. Month names follow the UI language: 1 January 2000 gives
                    ' "01-Jan-00" under an English UI.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", result) Then
                result = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' For dates, Smart mode tests HasValue rather than comparing with "", so
                        ' only a Nothing date is hidden in Basic view.
                        Return If(Debtor_DebtAllowanceDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DebtAllowanceNotes
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' The editor allows up to 4000 characters; the value comes straight from the lookup
            ' with no length handling here.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DebtAllowanceNotes
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) Then
                result = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' Blank notes or notes not yet loaded hide the field in Basic view; any
                        ' text, even whitespace, shows it.
                        Return If(Debtor_DebtAllowanceNotes = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DDSortCode
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' Like the other string fields, this returns the lookup's text unchanged, or Nothing
            ' while the debtor record is absent.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DDSortCode Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DDSortCode
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", result) Then
                result = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' An unloaded debtor gives Nothing, which equals "" here, so in Basic view
                        ' the sort code hides until data arrives.
                        Return If(Debtor_DDSortCode = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DDAccountNo
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            ' Editor metadata sets an eight-character limit; the getter only forwards
            ' obj.DDAccountNo.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DDAccountNo Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DDAccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", result) Then
                result = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        Return If(Debtor_DDAccountNo = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DDAccountName
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            ' The placeholder string lets designers see the field sized with text; at run time the
            ' value comes only from the cached debtor.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DDAccountName Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DDAccountName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", result) Then
                result = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' The Smart rule treats Nothing and "" alike, so no account name means no
                        ' field in Basic view.
                        Return If(Debtor_DDAccountName = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DDAmount
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' The design-time value is 1, which keeps the amount visible under the Smart zero
            ' test.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    ' For a Decimal, Nothing becomes 0, so an unloaded debtor formats as a zero
                    ' currency amount and is hidden by the Smart rule.
                    Return Nothing
                End If
                Return obj.DDAmount
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("Debtor_DDAmount", result) Then
                ' Uses the thread's current culture for the currency symbol and decimals, like the
                ' applicant amounts above.
                result = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", result) Then
                result = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' A zero direct debit amount, including the 0 substituted for a missing
                        ' debtor, hides the field in Basic view.
                        Return If(Debtor_DDAmount = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DDRef
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            ' Returns the lookup's reference text as is; the editor metadata gives a 50-character
            ' limit.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DDRef Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DDRef
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DDRef", result) Then
                result = EnsembleViewModel.GetTextString("DDRef", "DDRef")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' An empty reference or an unloaded debtor hides the field in Basic view;
                        ' any other view always shows it.
                        Return If(Debtor_DDRef = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_DDStartDate
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' Same design-time date as the other date fields, so all three display identically in
            ' a designer.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.DDStartDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("Debtor_DDStartDate", result) Then
                If Debtor_DDStartDate.HasValue Then
                    ' Formatted with the UI culture and a two-digit year, so the year's century is
                    ' not shown.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", result) Then
                result = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' Only a missing start date hides the field, and only in Basic view under
                        ' Smart mode.
                        Return If(Debtor_DDStartDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_GiftAidAgreementDate
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' The nullable result lets callers tell "no agreement date" apart from a real date,
            ' unlike the Decimal fields, which collapse missing to 0.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.GiftAidAgreementDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", result) Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' An unset date leaves the formatted text empty; a set one uses the same
                    ' dd-MMM-yy pattern and UI culture as the other dates.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", result) Then
                result = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' Smart mode shows the agreement date in Basic view only when it has a
                        ' value.
                        Return If(Debtor_GiftAidAgreementDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_ContactName
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Although read through the debtor lookup, the editor attribute points at the contact
            ' table for this column.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    Return Nothing
                End If
                Return obj.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_ContactName", result) Then
                result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Smart
                    If ViewMode = ViewModeEnum.Basic Then
                        ' A Nothing or empty contact name hides the field in Basic view; a name
                        ' that has not loaded yet appears once the lookup's notification is
                        ' raised.
                        Return If(Debtor_ContactName = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' Attribute pass through properties for Debtor_Individual
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The design-time value is False, matching the runtime result when no debtor is
            ' loaded.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim obj = Debtor_DebtorLK
                If obj Is Nothing Then
                    ' Nothing becomes False for a Boolean, so a missing debtor is reported as not
                    ' an individual.
                    Return Nothing
                End If
                Return obj.Individual
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption lookup uses "Individual" both as key and as fallback text, so without a
    ''' translation the label reads "Individual".
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Debtor_Individual", result) Then
                result = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property


#End Region

End Class
