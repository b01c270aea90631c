' Exposes read-only display properties for a receipt's linked card transaction and debtor, for
' binding to a view. Each field has up to four parts: a value getter that reads through a lookup
' object with null-conditional access, a _Label getter, a _Visible getter and, for coded, money or
' date fields, a _Formatted getter. Label, format and visibility each ask a user-level hook first
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in
' defaults only when the hook declines. In design mode the value getters return fixed placeholders
' instead of reading a lookup. EnsureDebtor_DebtorLKLoadedAsync fetches the debtor lookup and
' raises change notifications so that views bound to the Debtor_ properties read them again.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLReceiptViewModel

    ''' <summary>
    ''' The hook's answer wins. On Notspecified, View mode hides the field when the authorisation
    ''' code is empty, and every other mode shows it. Visual Basic's string = treats Nothing as
    ''' equal to "", so a missing card transaction lookup also hides the field in View mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_AuthorisationCode = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True

                    End If

            End Select
            ' Reached only when the hook returns a value that none of the three cases above
            ' matches.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VSEditor ties this value to the SecurityKey column of tblCardTransaction with a maximum
    ''' length of 50.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_SecurityKey() As String
        Get
            ' Design mode returns a literal placeholder and never touches the lookup.
            If IsDesignMode Then
                Return "(SecurityKey Value)"
            Else
                ' The null-conditional access yields Nothing while
                ' CardTransaction_CardTransactionLK is Nothing, rather than throwing.
                Return Me.CardTransaction_CardTransactionLK?.SecurityKey
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc reports True, whatever it left in result is returned. Otherwise the
    ''' text comes from XperiosLanguage.GetLanguageString for the key SecurityKey, with "Security
    ''' Key" passed alongside.
    ''' </summary>
    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_SecurityKey", result) Then
                result = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other card fields: an explicit Hide or Show from the hook is final. On
    ''' Notspecified, View mode shows the key only when it is non-empty, so it also stays hidden
    ''' until the lookup is loaded.
    ''' </summary>
    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_SecurityKey = "" Then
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
    ''' Column CustomerRef of tblCardTransaction, at most 50 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CustomerRef() As String
        Get
            If IsDesignMode Then
                Return "(CustomerRef Value)"
            Else
                ' Nothing when no card transaction lookup is present.
                Return Me.CardTransaction_CardTransactionLK?.CustomerRef
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied label takes precedence. The language string keyed CustomerRef is used only
    ''' when the hook returns False.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_CustomerRef", result) Then
                result = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified in View mode, an empty or Nothing reference hides the field. In edit-style
    ''' modes it is always shown.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_CustomerRef = "" Then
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
    ''' MaxLength 4 matches the four characters this value is expected to hold.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardTransaction_Last4Digits() As String
        Get
            If IsDesignMode Then
                Return "(Last4Digits Value)"
            Else
                ' Read straight from the lookup model with no masking or padding applied here.
                Return Me.CardTransaction_CardTransactionLK?.Last4Digits
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key Last4Digits when no user label is configured.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_Last4Digits", result) Then
                result = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when no digits are stored and the hook leaves the decision open.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_Last4Digits = "" Then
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
    ''' Column CardType of tblCardTransaction, up to 50 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CardType() As String
        Get
            If IsDesignMode Then
                Return "(CardType Value)"
            Else
                Return Me.CardTransaction_CardTransactionLK?.CardType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label defaults to the language string for CardType unless the user hook supplies one.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_CardType", result) Then
                result = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook's Hide or Show decides outright. Otherwise an empty card type is hidden only while
    ''' viewing.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_CardType = "" Then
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
    ''' MaxLength 5 on the Expires column of tblCardTransaction.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardTransaction_Expires() As String
        Get
            If IsDesignMode Then
                Return "(Expires Value)"
            Else
                ' Returned as stored text and not parsed as a date, so no culture formatting
                ' applies.
                Return Me.CardTransaction_CardTransactionLK?.Expires
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language key and the text passed alongside it are both Expires.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_Expires", result) Then
                result = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Empty expiry text hides the field in View mode when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_Expires = "" Then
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
    ''' Design mode returns "C", a real status code, so CardTransaction_Status_Formatted shows
    ''' "Creating" at design time rather than an empty string.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property CardTransaction_Status() As String
        Get
            If IsDesignMode Then
                Return "C"
            Else
                Return Me.CardTransaction_CardTransactionLK?.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the user hook supplies formatted text, that text is returned through result. Otherwise
    ''' each known code returns its text directly, so result is not used on that path. For example
    ''' "F" gives "Failed", and an unrecognised code such as "X" gives "".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("CardTransaction_Status", result) Then

                ' A missing lookup produces an empty display string.
                If CardTransaction_Status Is Nothing Then Return ""

                Select Case CardTransaction_Status

                    Case "C"
                        Return "Creating"

                    Case "F"
                        Return "Failed"

                    Case "S"
                        Return "Success"

                    Case Else
                        Return ""

                End Select

            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label defaults to the language string keyed Status.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_Status", result) Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not the formatted text, so any non-empty code shows the field in View
    ''' mode, including one that formats to "".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_Status = "" Then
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
    ''' Visibility of the Creating option depends only on the hook. Hide gives False, Show or
    ''' Notspecified gives True, and any other answer gives False. Neither the view mode nor the
    ''' current status is consulted.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Creating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status_Creating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the Failed option, under its own key CardTransaction_Status_Failed.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the Success option. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Success_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status_Success")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' StatusDetail column of tblCardTransaction, allowing up to 250 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property CardTransaction_StatusDetail() As String
        Get
            If IsDesignMode Then
                Return "(StatusDetail Value)"
            Else
                Return Me.CardTransaction_CardTransactionLK?.StatusDetail
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user label wins; otherwise the language string keyed StatusDetail is used.
    ''' </summary>
    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_StatusDetail", result) Then
                result = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the detail is empty or the lookup is missing, unless the hook says
    ''' Show.
    ''' </summary>
    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_StatusDetail = "" Then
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
    ''' Nullable Guid, so an absent parent is Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction_ParentCardTransaction() As Guid?
        Get
            ' Design mode returns a fixed Guid instead of Nothing, so the design-time visibility
            ' check at the _Visible property sees a value.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing either when the lookup is missing or when the lookup holds no parent.
                Return Me.CardTransaction_CardTransactionLK?.ParentCardTransaction
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label falls back to the language key ParentCardTransaction.
    ''' </summary>
    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_ParentCardTransaction", result) Then
                result = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses Is Nothing because the value is a Guid?, not a string. In View mode with Notspecified,
    ''' a transaction without a parent hides the field.
    ''' </summary>
    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_ParentCardTransaction Is Nothing Then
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
    ''' Non-nullable Decimal, so a missing value must be converted to a number.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue() As Decimal
        Get
            ' Design mode returns 1, which gives the formatted currency a non-zero sample.
            If IsDesignMode Then
                Return 1
            Else
                ' If(..., 0D) turns a missing lookup into 0, so callers never see Nothing.
                Return If(Me.CardTransaction_CardTransactionLK?.RefundedValue, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a user format, {0:c} formats with the current culture's currency settings. For
    ''' example, 1 under en-GB gives "£1.00".
    ''' </summary>
    Public ReadOnly Property CardTransaction_RefundedValue_Formatted As String
        Get

            Dim result As String = ""
            If Not UserGetFormattedValue("CardTransaction_RefundedValue", result) Then
                result = String.Format("{0:c}", Me.CardTransaction_RefundedValue)
            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Label defaults to the language string for RefundedValue.
    ''' </summary>
    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_RefundedValue", result) Then
                result = XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode a value of exactly 0 hides the field, and a missing lookup also reads as 0. A
    ''' zero refund therefore looks the same as no card transaction at all.
    ''' </summary>
    Public ReadOnly Property CardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If CardTransaction_RefundedValue = 0 Then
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
    ''' Loads the debtor lookup for the current Debtor key on demand, and skips the call when the
    ''' cached item already has that ID. DebtorProxy is built with UseMaster and False. On success
    ''' the model is wrapped in a new LKDebtorViewModel and stored, then notifications and
    ''' LookupPopulated follow.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As System.Threading.Tasks.Task
        ' Short-circuits when the cached item already matches, so repeated calls cost no request.
        If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso (Me.m_Debtor_DebtorLK.ID = Me.Debtor) Then Return
        Dim ItemReply = Await New Tortenix.Xperios.DataProxy.DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(Me.Debtor)
        If ItemReply.Success Then
            ' The field must be assigned before the notifications below, or bound views would read
            ' the old item again.
            Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = ItemReply.Model}
            ' Debtor_DisplayName is raised too, because it is announced as changing whenever the
            ' lookup changes.
            Me.RaisePropertyChanged("Debtor_DebtorLK")
            Me.RaisePropertyChanged("Debtor_DisplayName")
            ' Runs only after the new lookup is stored and announced.
            Me.LookupPopulated("Debtor_DebtorLK")
        Else
            ' On failure the error context is shown, m_Debtor_DebtorLK is left as it was, and no
            ' change notifications are raised.
            BaseViewModel.DisplayErrorMessage("Lookup Debtor", ItemReply.ErrorContext, Nothing)
        End If
    End Function

    ''' <summary>
    ''' AccountNo column of tblDebtor, up to 30 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            If IsDesignMode Then
                Return "(AccountNo Value)"
            Else

                ' Reads through Debtor_DebtorLK, so it is Nothing until that lookup returns an
                ' item.
                Return Me.Debtor_DebtorLK?.AccountNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user label first; otherwise the language key AccountNo.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", result) Then
                result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified in View mode, a blank or Nothing account number hides the field. Other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If Debtor_AccountNo = "" Then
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
    ''' Design mode returns "C", which Debtor_DebtorStatus_Formatted renders as "Closed". The same
    ''' letter means "Creating" for the card transaction status, because each field has its own
    ''' mapping.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            If IsDesignMode Then
                Return "C"
            Else

                Return Me.Debtor_DebtorLK?.DebtorStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to mapping C, H and N to Closed, Held and Normal. Nothing and unknown codes give
    ''' "". For example "H" gives "Held".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", result) Then

                If Debtor_DebtorStatus Is Nothing Then Return ""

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
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label defaults to the language string keyed DebtorStatus.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checks the raw one-letter code, not its formatted text, against "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If Debtor_DebtorStatus = "" Then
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
    ''' The Closed option is shown unless the hook explicitly hides it or returns an unmatched
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the Held option.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the Normal option.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date, so an unset allowance date is Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate() As Date?
        Get
            ' The design-time value is given as text, which Visual Basic converts implicitly to
            ' the Date? result.
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else

                Return Me.Debtor_DebtorLK?.DebtAllowanceDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a user format, a present date is written as dd-MMM-yy using the current UI culture.
    ''' For example, 1 January 2000 under en-GB gives "01-Jan-00". A Nothing date leaves result as
    ''' "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", result) Then
                If Me.Debtor_DebtAllowanceDate IsNot Nothing Then
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If

            End If
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key DebtAllowanceDate.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", result) Then
                result = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses Is Nothing on the Date?, so in View mode a missing date or a missing lookup hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If Me.Debtor_DebtAllowanceDate Is Nothing Then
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
    ''' DebtAllowanceNotes column of tblDebtor, with a maximum length of 4000.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            If IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Return Me.Debtor_DebtorLK?.DebtAllowanceNotes
            End If
        End Get
    End Property
    ''' <summary>
    ''' User label first; otherwise the language string keyed DebtAllowanceNotes.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) Then
                result = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Empty notes are hidden while viewing, unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If Debtor_DebtAllowanceNotes = "" Then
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
    ''' Design mode returns "A", which Debtor_InstallmentOption_Formatted shows as "On Application
    ''' Or Offer".
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption() As String
        Get
            If IsDesignMode Then
                Return "A"
            Else

                Return Me.Debtor_DebtorLK?.InstallmentOption
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a user format, "A" maps to "On Application Or Offer" and "I" to "On Invoice".
    ''' Nothing and any other code give "".
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_InstallmentOption", result) Then

                If Debtor_InstallmentOption Is Nothing Then Return ""

                Select Case Debtor_InstallmentOption

                    Case "A"
                        Return "On Application Or Offer"

                    Case "I"
                        Return "On Invoice"

                    Case Else
                        Return ""

                End Select

            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key InstallmentOption.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_InstallmentOption", result) Then
                result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checks the raw option code for emptiness in View mode when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ITrackerDocumentBaseType.EnumViewMode.View Then

                        If Debtor_InstallmentOption = "" Then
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
    ''' The OnApplicationOrOffer choice depends only on the hook. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the OnInvoice choice.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' DDSortCode column of tblDebtor, at most 8 characters, read from the debtor lookup like the
    ''' other Debtor_ values.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            If IsDesignMode Then
                Return "(DDSortCode Value)"
            Else
                Return Me.Debtor_DebtorLK?.DDSortCode
            End If
        End Get
    End Property
End Class
