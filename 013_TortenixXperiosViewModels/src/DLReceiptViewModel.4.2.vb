Imports HtmlAgilityPack
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLReceiptViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Visibility for an amount that is read elsewhere in the class. It follows the same rule
    ''' as the other fields, with zero as the empty value.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            ' User settings decide first: Forced hides the field and Forced_Visible shows it
            ' whatever its value. Under Standard the value is tested only in List_Read_Write
            ' mode. Any setting not listed here hides the field.
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' In an editable list an empty field is hidden; every other view mode
                    ' shows it even when it has no value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        ' A zero amount counts as empty, so a transaction with no value is
                        ' hidden in the list.
                        If CardTransaction_TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction_InvoiceTransID As Guid?
        Get
            ' In design mode a fixed placeholder is returned, so the designer never needs a
            ' loaded card transaction.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no card transaction is linked, since the null-conditional stops at
            ' the missing lookup.
            Return CardTransaction_CardTransactionLK?.InvoiceTransID
        End Get
    End Property


    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            ' When UserGetLabelDsc returns True, whatever it leaves in lngDsc is the caption.
            ' Otherwise the translated caption is used, with the English text given here as
            ' its default.
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_InvoiceTransID", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")

            Return lngDsc
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the other visibility properties, with Nothing as the empty value.
    ''' </summary>
    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        ' An ID with no value counts as empty; this is also the case when no
                        ' card transaction is linked.
                        If CardTransaction_InvoiceTransID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "PaymentScheduleLine")>
    Public ReadOnly Property CardTransaction_PaymentScheduleLine As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CardTransaction_CardTransactionLK?.PaymentScheduleLine
        End Get
    End Property


    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_PaymentScheduleLine", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")

            Return lngDsc
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the other visibility properties; an unset schedule line hides the field
    ''' only in an editable list.
    ''' </summary>
    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_PaymentScheduleLine Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction_CardTransRef As String
        Get
            ' Design-mode text puts the column name in brackets, so each field can be told
            ' apart on the design surface.
            If Bootstrapper.IsDesignMode Then Return "(CardTransRef Value)"
            Return CardTransaction_CardTransactionLK?.CardTransRef
        End Get
    End Property


    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_CardTransRef", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        ' In VB, comparing a String with "" is also true when it is Nothing.
                        ' So the field hides both when no card transaction is linked and when
                        ' the reference is blank.
                        If CardTransaction_CardTransRef = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_AuthorisationCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AuthorisationCode Value)"
            Return CardTransaction_CardTransactionLK?.AuthorisationCode
        End Get
    End Property


    Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_AuthorisationCode", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            ' Same rule as the reference fields; a blank or missing code hides the field only
            ' in an editable list.
            Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_AuthorisationCode = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_SecurityKey As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SecurityKey Value)"
            Return CardTransaction_CardTransactionLK?.SecurityKey
        End Get
    End Property


    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_SecurityKey", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_SecurityKey = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CustomerRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerRef Value)"
            Return CardTransaction_CardTransactionLK?.CustomerRef
        End Get
    End Property


    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_CustomerRef", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_CustomerRef = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardTransaction_Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Last4Digits Value)"
            Return CardTransaction_CardTransactionLK?.Last4Digits
        End Get
    End Property


    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_Last4Digits", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4Digits")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_Last4Digits = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CardType Value)"
            Return CardTransaction_CardTransactionLK?.CardType
        End Get
    End Property


    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_CardType", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("CardType", "Card Type")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_CardType = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardTransaction_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Expires Value)"
            Return CardTransaction_CardTransactionLK?.Expires
        End Get
    End Property


    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_Expires", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("Expires", "Expires")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_Expires = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property CardTransaction_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Status Value)"
            Return CardTransaction_CardTransactionLK?.Status
        End Get
    End Property


    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_Status", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("Status", "Status")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property CardTransaction_StatusDetail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(StatusDetail Value)"
            Return CardTransaction_CardTransactionLK?.StatusDetail
        End Get
    End Property


    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_StatusDetail", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        If CardTransaction_StatusDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CardTransaction_CardTransactionLK?.ParentCardTransaction
        End Get
    End Property


    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_ParentCardTransaction", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        ' A transaction with no parent has no value here and is hidden in an
                        ' editable list.
                        If CardTransaction_ParentCardTransaction Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue As Decimal
        Get
            ' A non-zero design value lets the designer exercise the currency format and the
            ' Standard visibility path.
            If Bootstrapper.IsDesignMode Then Return 1
            Return CardTransaction_CardTransactionLK?.RefundedValue
        End Get
    End Property


    Public ReadOnly Property CardTransaction_RefundedValue_Formatted As String
        Get
            ' When UserGetFormattedValue returns True, its text replaces the currency
            ' formatting entirely.
            Dim lngDsc As String = ""

            ' The {0:c} format uses the current culture's currency rules; for example 12.5
            ' shows as £12.50 under en-GB and as $12.50 under en-US.
            If Not UserGetFormattedValue("CardTransaction_RefundedValue", lngDsc) Then lngDsc = String.Format("{0:c}", CardTransaction_RefundedValue)

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim lngDsc As String = ""

            If Not UserGetLabelDsc("CardTransaction_RefundedValue", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property CardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        ' No refund, or no linked card transaction, leaves this at zero, which
                        ' hides the field in an editable list.
                        If CardTransaction_RefundedValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task

    End Function


    ''' <summary>
    ''' Cached lookup of the customer account named by Debtor. Reading it may start a load, and
    ''' writing it moves Debtor to the new view model's ID.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get

            If Debtor <> Nothing Then

                ' A load is started only when nothing is cached or the cached view model's ID
                ' differs from Debtor. Repeated reads with a matching cache start no further
                ' tasks.
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then

                    ' The load is started on a background task and not awaited, so this getter
                    ' never blocks. It returns whatever is cached right now, which can be
                    ' Nothing or the previous account until the load has run.
                    Call Task.Run(Async Function()

                                      Await EnsureDebtor_DebtorLKLoadedAsync()

                                  End Function)

                End If

            Else

                ' When the test above fails, the cache is dropped, so Nothing is returned
                ' rather than an earlier account's details.
                m_Debtor_DebtorLK = Nothing

            End If

            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)

            ' The cache is stored before Debtor is changed, so a read right after the set sees
            ' matching IDs and starts no reload.
            m_Debtor_DebtorLK = value

            ' Assigning Nothing, or a view model whose ID already equals Debtor, only replaces
            ' the cache. Debtor keeps its value and nothing is marked modified.
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then

                Debtor = m_Debtor_DebtorLK.ID

                ' An attached row reports the change through its parent collection's Modified
                ' flag instead of its own.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Follows Debtor_DebtorLK, so this is Nothing whenever the account lookup has not been
    ''' loaded yet.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property


    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim lngDsc As String = ""

            ' Same caption rule as the card transaction fields: a user label wins over the
            ' translated "Account No".
            If Not UserGetLabelDsc("Debtor_AccountNo", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            ' The user setting is looked up under the Debtor_ prefix, so overrides for account
            ' fields are kept apart from card transaction fields.
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.List_Read_Write Then
                        ' Shares the empty-string rule, so the account number hides in an
                        ' editable list while the account lookup is not loaded.
                        If Debtor_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' In design mode C is returned so the designer shows one of the mapped status
            ' names.
            If Bootstrapper.IsDesignMode Then Return "C"
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim lngDsc As String = ""

            ' A user-supplied format takes precedence. The code mapping below runs only when
            ' none is found, and its results are returned directly without passing through
            ' lngDsc.
            If Not UserGetFormattedValue("Debtor_DebtorStatus", lngDsc) Then

                ' A missing status gives an empty string rather than Nothing, so a binding
                ' always receives text.
                If Debtor_DebtorStatus Is Nothing Then
                    Return ""
                Else
                    ' Only the codes C, H and N have names; for example "H" shows as "Held",
                    ' and any other code shows as empty. These names are fixed text and do not
                    ' go through XperiosLanguage the way the captions do.
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            Return "Closed"

                        Case "H"
                            Return "Held"

                        Case "N"
                            Return "Normal"

                        Case Else
                            Return ""
                    End Select
                End If

            End If

            Return lngDsc
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim lngDsc As String = ""

            ' The caption comes from a user label when one exists, otherwise from the
            ' translated "Debtor Status".
            If Not UserGetLabelDsc("Debtor_DebtorStatus", lngDsc) Then lngDsc = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")

            Return lngDsc
        End Get
    End Property


End Class
