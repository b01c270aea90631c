' Exposes read-only, display-ready fields from two card transactions linked to a card schedule
' line so a bound screen can show them beside the line. Every value property reads through a
' lookup object, CardTransaction1_CardTransactionLK or CardTransaction2_CardTransactionLK, and the
' matching _Label, _Formatted and _Visible properties wrap that value, asking user-code hooks
' first and falling back to built-in defaults. The second lookup loads lazily: reading it starts a
' background load whenever the CardTransaction2 key and the cached object disagree, so dependent
' values read as empty defaults until the cache changes. Assigning that lookup copies its ID back
' into CardTransaction2 and marks either the line or its parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class CardScheduleLineViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the first transaction's TransNo is shown. The user-code hook answers first,
    ''' and only its Default answer reaches the built-in rule. In View mode that rule hides a zero
    ''' TransNo. In every other mode it shows the field.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransNo_Visible As Boolean
        Get

            ' The hook receives this property's name as a literal string, so the literal has to be
            ' kept in step if the property is renamed.
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction1_TransNo")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                ' Default is the only case that applies the built-in rule. NoDisplay and Display
                ' end the decision immediately, whatever the data holds.
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A TransNo of 0 counts as no value. A zero number is hidden when
                        ' read-only, while edit modes still offer the field so a number can be
                        ' entered.
                        If Me.CardTransaction1_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select

            ' Reached only when the hook returns a value outside the three handled cases, and the
            ' field is then hidden.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Passes the parent transaction key through from the first lookup. The type is nullable, so an
    ''' unset parent stays distinguishable from a set one, unlike the non-nullable Guid fields
    ''' further down.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction1_ParentCardTransaction As Guid?
        Get

            ' In design mode a fixed Guid is returned without touching the lookup, so a designer
            ' can render the binding with no data loaded.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no lookup object, the result is Nothing, an empty Guid?. The _Visible rule
            ' treats that the same as a transaction that has no parent.
            If CardTransaction1_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction1_CardTransactionLK.ParentCardTransaction)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Builds the caption. If UserGetLabelDsc reports that it handled the label, whatever it left
    ''' in strLabelDsc is returned. Otherwise the text comes from EnsembleViewModel.GetTextString,
    ''' using the column key and an English default caption.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_ParentCardTransaction_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction1_ParentCardTransaction", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Uses the same three-step visibility rule as TransNo, but the View-mode emptiness test is
    ''' HasValue rather than a comparison with zero.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_ParentCardTransaction_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction1_ParentCardTransaction")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False both when the transaction has no parent and when no
                        ' lookup is loaded, because the getter returns Nothing in both situations.
                        If Not Me.CardTransaction1_ParentCardTransaction.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property

    ''' <summary>
    ''' The refunded amount from the first lookup. Decimal is not nullable, so Return Nothing below
    ''' yields 0D, and a missing lookup reads exactly like a zero refund.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction1_RefundedValue As Decimal
        Get

            ' Design mode returns a fixed 1D and never reads the lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1D
            End If

            If CardTransaction1_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction1_CardTransactionLK.RefundedValue)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Text form of the refund. A user hook may supply the text. Otherwise {0:c} formats the amount
    ''' as currency under the thread's CurrentCulture; in a two-decimal currency culture, 12.5
    ''' becomes 12.50 with that culture's symbol. A missing lookup therefore shows a zero amount
    ''' rather than a blank.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_RefundedValue_Formatted As String
        Get

            Dim strFormatVal As String = ""
            ' The hook's True result means strFormatVal already holds the final text, so the
            ' default currency formatting is skipped entirely.
            If Not Me.UserGetFormattedValue("CardTransaction1_RefundedValue", strFormatVal) Then
                strFormatVal = String.Format("{0:c}", Me.CardTransaction1_RefundedValue)
            End If
            Return strFormatVal
        End Get
    End Property

    Public ReadOnly Property CardTransaction1_RefundedValue_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction1_RefundedValue", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the refunded amount. It follows the same hook-then-default pattern, with zero
    ''' as the empty marker.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_RefundedValue_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction1_RefundedValue")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero hides the refund in View mode. Because an absent lookup also yields
                        ' 0, an unloaded transaction hides this field too.
                        If Me.CardTransaction1_RefundedValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the second transaction, keyed by the nullable CardTransaction2. The getter
    ''' never waits. It returns whatever m_CardTransaction2_CardTransactionLK holds at that moment,
    ''' which may be Nothing or an object for an earlier key, and it starts
    ''' EnsureCardTransaction2_CardTransactionLKLoaded in the background when a fetch is needed.
    ''' </summary>
    Public Property CardTransaction2_CardTransactionLK As LKCardTransactionViewModel
        Get

            ' With no key there is nothing to fetch, so the cached object is returned unchanged,
            ' even if it belongs to an earlier key.
            If Me.CardTransaction2.HasValue Then

                ' A fetch starts when nothing is cached or when the cached object's ID no longer
                ' matches the key. For example, after CardTransaction2 is switched to another
                ' transaction, the old object stays cached and a load is queued.
                If (Me.m_CardTransaction2_CardTransactionLK Is Nothing) OrElse
                (Me.m_CardTransaction2_CardTransactionLK.ID <> Me.CardTransaction2) Then
                    ' Task.Run is not awaited, so this read returns immediately. Each read that
                    ' still sees a mismatch starts another run. Every dependent property read
                    ' before the cache changes can therefore queue its own call.
                    Task.Run(Async Function()
                                 Await Me.EnsureCardTransaction2_CardTransactionLKLoaded()
                             End Function)
                End If
            End If
            Return Me.m_CardTransaction2_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' The setter stores the object first and then reconciles the key, so CardTransaction2
            ' ends up matching the lookup that was chosen.
            Me.m_CardTransaction2_CardTransactionLK = value
            ' Runs only for a non-Nothing value whose ID differs from the key, or when the key is
            ' empty. With an empty key the <> comparison yields Nothing, and Nothing Or True is
            ' True in Visual Basic, so the empty case passes. Assigning Nothing replaces the cache
            ' but leaves CardTransaction2 untouched.
            If (Me.m_CardTransaction2_CardTransactionLK IsNot Nothing) AndAlso (Me.CardTransaction2 <> Me.m_CardTransaction2_CardTransactionLK.ID Or Me.CardTransaction2 Is Nothing) Then
                Me.CardTransaction2 = Me.m_CardTransaction2_CardTransactionLK.ID
                ' An attached line records the change on ParentCollection.Modified, and a detached
                ' line records it on its own Modified flag. One of the two flags is set for each
                ' key change.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Display name of the second transaction. It goes through the lazy getter, so right after a
    ''' key change it can return Nothing, or an older transaction's name, while the background load
    ''' is pending.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_DisplayName As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(DisplayName)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.DisplayName)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Debtor key from the second lookup. Guid is a value type, so Return Nothing gives its default
    ''' value rather than a null, and callers cannot tell a missing lookup apart from that value.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Debtor")>
    Public ReadOnly Property CardTransaction2_Debtor As Guid
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.Debtor)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Caption for the debtor. The user hook runs first, with "Debtor" as both the text key and the
    ''' default caption.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Debtor_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_Debtor", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Default the debtor is shown in every view mode. Both branches return True, so no
    ''' emptiness test applies to this field.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Debtor_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_Debtor")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Transaction date from the second lookup. Return Nothing for a Date gives Date.MinValue,
    ''' which the _Visible rule below uses as its no-date marker.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction2_TransDate As Date
        Get

            ' Design mode returns a string literal, which Visual Basic converts to Date because
            ' the property type is Date.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.TransDate)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Formats the date as dd-MMM-yy under CurrentUICulture: a two-digit day, the UI culture's
    ''' abbreviated month name and a two-digit year. The currency fields use CurrentCulture
    ''' implicitly, but this field passes the UI culture, so its month names follow the interface
    ''' language. An unloaded lookup formats Date.MinValue instead of producing a blank.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_TransDate_Formatted As String
        Get

            Dim strFormatVal As String = ""
            If Not Me.UserGetFormattedValue("CardTransaction2_TransDate", strFormatVal) Then
                strFormatVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CardTransaction2_TransDate)
            End If
            Return strFormatVal
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_TransDate_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_TransDate", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the transaction date, using Date.MinValue as the empty value.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_TransDate_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_TransDate")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Date.MinValue covers both a date that was never set and a lookup that is
                        ' not loaded, so both are hidden in View mode.
                        If Me.CardTransaction2_TransDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Transaction amount from the second lookup. As with the refund, a missing lookup reads as 0D
    ''' because Decimal cannot hold Nothing.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction2_TransValue As Decimal
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1D
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.TransValue)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Uses the same hook-then-currency scheme as the refund, formatted under CurrentCulture. A
    ''' value of 0 from an unloaded lookup shows as a zero amount.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_TransValue_Formatted As String
        Get

            Dim strFormatVal As String = ""
            If Not Me.UserGetFormattedValue("CardTransaction2_TransValue", strFormatVal) Then
                strFormatVal = String.Format("{0:c}", Me.CardTransaction2_TransValue)
            End If
            Return strFormatVal
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_TransValue_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_TransValue", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the transaction amount. Zero is the empty marker in View mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_TransValue_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_TransValue")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A genuine zero amount and an unloaded transaction look the same here,
                        ' and both are hidden when read-only.
                        If Me.CardTransaction2_TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Invoice transaction key. It is a non-nullable Guid, so no lookup gives the default Guid
    ''' rather than Nothing.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction2_InvoiceTransID As Guid
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.InvoiceTransID)
            End If

        End Get
    End Property


    Public ReadOnly Property CardTransaction2_InvoiceTransID_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_InvoiceTransID", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Like the debtor field, the invoice key has no emptiness test. Default shows it in both
    ''' branches.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_InvoiceTransID_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_InvoiceTransID")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Card reference text, with the attribute carrying MaxLength 100. Without a lookup it returns
    ''' Nothing, because String is a reference type.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction2_CardTransRef As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(CardTransRef Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.CardTransRef)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the card reference. The user hook runs first, and the fallback passes
    ''' "CardTransRef" with a spaced default caption.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_CardTransRef_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_CardTransRef", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the card reference, using the empty-string test that all the text fields below
    ''' share.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_CardTransRef_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_CardTransRef")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing Nothing with "" using = is True. So an empty
                        ' reference and a missing lookup both hide the field in View mode.
                        If Me.CardTransaction2_CardTransRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Authorisation code text, MaxLength 50, read through the lazy lookup. It is Nothing while no
    ''' lookup is cached.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property CardTransaction2_AuthorisationCode As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(AuthorisationCode Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.AuthorisationCode)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the authorisation code, with the user hook first and then the text lookup.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_AuthorisationCode_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_AuthorisationCode", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_AuthorisationCode_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_AuthorisationCode")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" are treated alike here, so an unloaded lookup hides the
                        ' code in View mode.
                        If Me.CardTransaction2_AuthorisationCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Security key text, MaxLength 50, passed through unchanged from the lookup object.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property CardTransaction2_SecurityKey As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(SecurityKey Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.SecurityKey)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the security key field. It follows the same hook-or-default order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_SecurityKey_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_SecurityKey", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_SecurityKey_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_SecurityKey")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing key hides the field only in View mode. Other modes
                        ' keep it visible.
                        If Me.CardTransaction2_SecurityKey = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Customer reference text, MaxLength 50. Without a lookup the result is Nothing.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardTransaction2_CustomerRef As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(CustomerRef Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.CustomerRef)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the customer reference.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_CustomerRef_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_CustomerRef", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_CustomerRef_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_CustomerRef")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same string emptiness test as the other text fields. It is True for
                        ' both "" and Nothing.
                        If Me.CardTransaction2_CustomerRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Card digits text. The attribute sets MaxLength 4, and the value is returned from the lookup
    ''' as stored.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardTransaction2_Last4Digits As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(Last4Digits Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.Last4Digits)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the digits field. The fallback caption is passed exactly as written, with no
    ''' further processing.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Last4Digits_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_Last4Digits", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_Last4Digits_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_Last4Digits")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the digits are empty or no transaction is
                        ' loaded.
                        If Me.CardTransaction2_Last4Digits = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Card type text, MaxLength 50, read through the lazy lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardTransaction2_CardType As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(CardType Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.CardType)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the card type.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_CardType_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_CardType", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_CardType_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_CardType")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing hides the card type when the view is read-only.
                        If Me.CardTransaction2_CardType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Expiry text, stored as a string with MaxLength 5 rather than as a Date, so no date
    ''' formatting applies.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardTransaction2_Expires As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(Expires Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.Expires)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the expiry field. "Expires" is both the key and the default caption.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Expires_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_Expires", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("Expires", "Expires")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_Expires_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_Expires")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank expiry string, or a missing lookup, hides the field in View
                        ' mode.
                        If Me.CardTransaction2_Expires = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Status text. The attribute allows a single character (MaxLength 1), and no further checks
    ''' are applied.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property CardTransaction2_Status As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(Status Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.Status)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the status.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Status_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_Status", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_Status_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_Status")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty status hides the field in View mode, and Nothing from an
                        ' unloaded lookup is treated the same way.
                        If Me.CardTransaction2_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Status detail text, MaxLength 250, passed through from the lookup unchanged.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property CardTransaction2_StatusDetail As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return ("(StatusDetail Value)")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.StatusDetail)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the status detail.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_StatusDetail_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_StatusDetail", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_StatusDetail_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_StatusDetail")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Uses the same empty-string rule as the status field.
                        If Me.CardTransaction2_StatusDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Transaction type as an Integer. Return Nothing yields 0, so a missing lookup cannot be told
    ''' apart from type 0. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public ReadOnly Property CardTransaction2_TransType As Integer
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.TransType)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the transaction type.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_TransType_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_TransType", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("TransType", "Trans Type")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_TransType_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_TransType")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Type 0 is the empty marker. It hides the field in View mode whether it
                        ' came from data or from an unloaded lookup.
                        If Me.CardTransaction2_TransType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Transaction number from the second lookup. As with the type, Return Nothing gives 0.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public ReadOnly Property CardTransaction2_TransNo As Integer
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.TransNo)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the transaction number.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_TransNo_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_TransNo", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_TransNo_Visible As Boolean
        Get
            Dim iUCVisibility As CheckVisibilityEnum = Me.UserCodeCheckVisibility("CardTransaction2_TransNo")
            Select Case iUCVisibility
                Case CheckVisibilityEnum.NoDisplay : Return False
                Case CheckVisibilityEnum.Display : Return True
                Case CheckVisibilityEnum.Default
                    'Default Visibility (based on Allow Nulls + Visibility Level)

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero number is hidden when read-only. Edit modes still show it.
                        If Me.CardTransaction2_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False

        End Get
    End Property


    ''' <summary>
    ''' Parent transaction key of the second transaction. It is nullable like the first
    ''' transaction's, so with no lookup it is a true Nothing rather than a default Guid.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction2_ParentCardTransaction As Guid?
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If CardTransaction2_CardTransactionLK Is Nothing Then
                Return Nothing
            Else
                Return (CardTransaction2_CardTransactionLK.ParentCardTransaction)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Caption for the second transaction's parent key. It shares the text key and default caption
    ''' with the first transaction's parent label, so both captions come out the same unless a user
    ''' hook separates them by property name.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_ParentCardTransaction_Label As String
        Get

            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction2_ParentCardTransaction", strLabelDsc) Then
                strLabelDsc = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return strLabelDsc
        End Get
    End Property

End Class
