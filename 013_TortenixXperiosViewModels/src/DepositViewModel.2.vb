' Exposes two card transactions linked to a deposit as read-only values a view can bind to: the
' main transaction and a second, refund transaction. Each column has a value property that reads
' through a link object, CardTransaction_CardTransactionLK or
' RefundCardTransaction_CardTransactionLK, and returns fixed placeholders while
' Bootstrapper.IsDesignMode is set. Companion _Formatted, _Label and _Visible properties build
' display text, a caption and a visibility flag from that value. Each companion first passes its
' own property name as a key to a user hook (UserGetFormattedValue, UserGetLabelDsc or
' UserCodeCheckVisibility) and uses built-in behaviour only when the hook returns False or
' Notspecified. No fields are declared, so every read goes through the link again and follows
' whatever it currently holds and the current ViewMode.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client.Interfaces

Partial Public Class DepositViewModel


#Region "CardTransaction LinkLevel1"

    ''' <summary>
    ''' Transaction date of the linked card transaction. The Formatted and Visible properties below
    ''' both call this getter, so a change to how the date is obtained flows straight into the
    ''' display text and the visibility rule.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public Overloads ReadOnly Property CardTransaction_TransDate As Date
        Get
            ' Design mode gives a design surface a sample value without touching the link object,
            ' which may not exist there.
            If Bootstrapper.IsDesignMode Then
                ' The literal is a String, and Visual Basic's implicit conversion turns it into
                ' the Date this property returns.
                Return "01-Jan-2000"
            Else
                Return CardTransaction_CardTransactionLK?.TransDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the transaction date. UserGetFormattedValue gets first say and, when it
    ''' returns True, strF holds the text to return; otherwise the built-in date format below is
    ''' used.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransDate_Formatted As String
        Get
            Dim strF As String = ""
            If UserGetFormattedValue("CardTransaction_TransDate", strF) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
                ' year, formatted with the current UI culture, so the month abbreviation follows
                ' the UI language; for the ninth day of a month the text starts with "09-".
                strF = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Caption for the date field. A True from UserGetLabelDsc means strF already holds the
    ''' caption; otherwise XperiosLanguage is asked with the column key "TransDate" and the spaced
    ''' text "Trans Date".
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_TransDate", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the date field shows. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. With Notspecified, any mode other than View always shows the field, while View mode
    ''' hides it when the date equals Nothing, which for a Date means the type's default value. Any
    ''' other enum value hides it.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_TransDate = Nothing Then
                            ' Assigning to the property's own name sets the Get's return value
                            ' instead of calling the property again. Control then leaves the
                            ' Select and reaches End Get, which returns False; code added after
                            ' End Select would run on this path.
                            CardTransaction_TransDate_Visible = False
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
    ''' <summary>
    ''' Monetary value of the linked transaction. Design mode returns 1 so the currency text has a
    ''' sample amount. Because a missing link reads as 0, the visibility rule below treats an absent
    ''' link and a zero-value transaction the same way.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public Overloads ReadOnly Property CardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' When the link is Nothing, a missing transaction reads as 0.
                Return If(CardTransaction_CardTransactionLK?.TransValue, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the transaction value. {0:c} is applied without a format provider, so
    ''' String.Format uses the thread's current culture, not the UI culture used for the date; for
    ''' example, 1234.5 under en-US becomes "$1,234.50". A user formatter that returns True replaces
    ''' this text entirely.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransValue_Formatted As String
        Get
            Dim strF As String = ""
            If UserGetFormattedValue("CardTransaction_TransValue", strF) = False Then
                strF = String.Format("{0:c}", CardTransaction_TransValue)
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Caption for the value field: the user override comes first, then the language string for key
    ''' "TransValue".
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_TransValue", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Same tiers as the date flag: Hide or Show from the hook wins, and Notspecified shows the
    ''' field in every mode except View, where an empty value hides it.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing compared with a Decimal means 0, so in View mode an amount of
                        ' 0.00 hides the field, while 0.01 or any negative amount shows it.
                        If CardTransaction_TransValue = Nothing Then
                            CardTransaction_TransValue_Visible = False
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
    ''' <summary>
    ''' Identifier of the related invoice transaction as a nullable Guid, so an absent link surfaces
    ''' as Nothing. The design-mode value is a parsed Guid rather than Nothing, so on a design
    ''' surface the field counts as populated and stays visible.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public Overloads ReadOnly Property CardTransaction_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return CardTransaction_CardTransactionLK?.InvoiceTransID
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the invoice transaction identifier, resolved the same way as the other captions
    ''' with key "InvoiceTransID".
    ''' </summary>
    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_InvoiceTransID", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the invoice identifier, with the same three tiers as the other field flags.
    ''' </summary>
    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Emptiness is tested with Is Nothing because the value is a nullable
                        ' Guid. Any Guid that has a value counts as present and keeps the field
                        ' visible in View mode.
                        If CardTransaction_InvoiceTransID Is Nothing Then
                            CardTransaction_InvoiceTransID_Visible = False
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
    ''' <summary>
    ''' Payment schedule line reference as a nullable Guid, read through the same main link; it is
    ''' Nothing whenever the link is absent.
    ''' </summary>
    <VSEditor("tblCardTransaction", "PaymentScheduleLine")>
    Public Overloads ReadOnly Property CardTransaction_PaymentScheduleLine As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return CardTransaction_CardTransactionLK?.PaymentScheduleLine
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the payment schedule line, using key "PaymentScheduleLine" when no user caption
    ''' is supplied.
    ''' </summary>
    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_PaymentScheduleLine", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the payment schedule line; only a Nothing value hides it in View mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Setting the property name to False here becomes the result once End Get
                        ' is reached.
                        If CardTransaction_PaymentScheduleLine Is Nothing Then
                            CardTransaction_PaymentScheduleLine_Visible = False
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
    ''' <summary>
    ''' Card transaction reference text; its VSEditor attribute carries a MaxLength of 100. When the
    ''' link is Nothing, the ?. operator returns Nothing, which the visibility check below treats
    ''' like an empty string.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public Overloads ReadOnly Property CardTransaction_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardTransRef Value)"
            Else
                Return CardTransaction_CardTransactionLK?.CardTransRef
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the reference, from the user hook or from language key "CardTransRef".
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_CardTransRef", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the reference text.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Visual Basic's = on strings treats Nothing and "" as equal, so both a
                        ' missing link and a blank reference hide the field in View mode; a value
                        ' of a single space still counts as content and shows it.
                        If CardTransaction_CardTransRef = "" Then
                            CardTransaction_CardTransRef_Visible = False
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
    ''' <summary>
    ''' Authorisation code text with a MaxLength of 50 in its attribute, returned exactly as the
    ''' link holds it, with no trimming or case change here.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_AuthorisationCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuthorisationCode Value)"
            Else
                Return CardTransaction_CardTransactionLK?.AuthorisationCode
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the authorisation code, with language key "AuthorisationCode" as the default
    ''' source.
    ''' </summary>
    Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_AuthorisationCode", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the authorisation code; Nothing or "" hides it only in View mode, and only
    ''' when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_AuthorisationCode = "" Then
                            CardTransaction_AuthorisationCode_Visible = False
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
    ''' <summary>
    ''' Security key text from the main link, with a MaxLength of 50 in its attribute. Design mode
    ''' shows a bracketed placeholder that names the column.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_SecurityKey As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SecurityKey Value)"
            Else
                Return CardTransaction_CardTransactionLK?.SecurityKey
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the security key, from the hook or from language key "SecurityKey".
    ''' </summary>
    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_SecurityKey", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the security key, following the same string-emptiness rule as the other text
    ''' fields.
    ''' </summary>
    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_SecurityKey = "" Then
                            CardTransaction_SecurityKey_Visible = False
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
    ''' <summary>
    ''' Customer reference text from the main link, with a MaxLength of 50 in its attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_CustomerRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerRef Value)"
            Else
                Return CardTransaction_CardTransactionLK?.CustomerRef
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the customer reference, from the hook or from language key "CustomerRef".
    ''' </summary>
    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_CustomerRef", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the customer reference; in edit modes it shows even when the value is blank,
    ''' so the value can be seen as empty.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_CustomerRef = "" Then
                            CardTransaction_CustomerRef_Visible = False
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
    ''' <summary>
    ''' Last-four-digits text with a MaxLength of 4 in its attribute, returned as stored; no padding
    ''' or digit check happens here.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public Overloads ReadOnly Property CardTransaction_Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Last4Digits Value)"
            Else
                Return CardTransaction_CardTransactionLK?.Last4Digits
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the last four digits, using key "Last4Digits" with the spaced text "Last 4
    ''' Digits".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_Last4Digits", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last four digits, hidden in View mode when the value is Nothing or "".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_Last4Digits = "" Then
                            CardTransaction_Last4Digits_Visible = False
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
    ''' <summary>
    ''' Card type text with a MaxLength of 50 in its attribute, read from the main link.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardType Value)"
            Else
                Return CardTransaction_CardTransactionLK?.CardType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the card type, from the hook or from language key "CardType".
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_CardType", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the card type, with the same three tiers as the other string fields.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_CardType = "" Then
                            CardTransaction_CardType_Visible = False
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
    ''' <summary>
    ''' Expiry text with a MaxLength of 5 in its attribute. It is a String, not a Date, so no date
    ''' parsing or culture formatting is applied to it.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public Overloads ReadOnly Property CardTransaction_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Expires Value)"
            Else
                Return CardTransaction_CardTransactionLK?.Expires
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the expiry, where the key and the display text are both "Expires".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_Expires", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the expiry, hidden in View mode when the text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_Expires = "" Then
                            CardTransaction_Expires_Visible = False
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
    ''' <summary>
    ''' One-character status code with a MaxLength of 1 in its attribute. Design mode returns "C",
    ''' so the formatted text below shows "Creating" on a design surface.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public Overloads ReadOnly Property CardTransaction_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Return CardTransaction_CardTransactionLK?.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into a word unless a user formatter supplies the text. Traced through:
    ''' "S" gives "Success", "F" gives "Failed", "C" gives "Creating", while Nothing and any other
    ''' code, such as "X", give "". The words are literal English and are not looked up through
    ''' XperiosLanguage the way the captions are.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Formatted As String
        Get
            Dim strF As String = ""
            If UserGetFormattedValue("CardTransaction_Status", strF) = False Then
                If CardTransaction_Status Is Nothing Then
                    strF = ""
                Else
                    Select Case CardTransaction_Status
                        Case "C"
                            strF = "Creating"
                        Case "F"
                            strF = "Failed"
                        Case "S"
                            strF = "Success"
                        Case Else
                            strF = ""
                    End Select
                End If
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Caption for the status, from the hook or from language key "Status".
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_Status", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the status field itself, separate from the per-option flags that follow.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Only Nothing or "" hides the field in View mode. An unrecognised code
                        ' such as "X" is not empty, so the field shows even though
                        ' CardTransaction_Status_Formatted renders it as "".
                        If CardTransaction_Status = "" Then
                            CardTransaction_Status_Visible = False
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
    ''' <summary>
    ''' Flag for the "Creating" status option, keyed CardTransaction_Status_Creating. Unlike the
    ''' field flags, Notspecified returns True in every view mode and ignores the current status, so
    ''' only the user hook can hide an individual option.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the "Failed" option: it is hidden only when the hook returns Hide or a value
    ''' outside the three handled cases.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the "Success" option, following the same hook-only rule as the other two options.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text detail for the main transaction's status, with a MaxLength of 250 in its
    ''' attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public Overloads ReadOnly Property CardTransaction_StatusDetail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StatusDetail Value)"
            Else
                Return CardTransaction_CardTransactionLK?.StatusDetail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the status detail, from the hook or from language key "StatusDetail".
    ''' </summary>
    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_StatusDetail", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the status detail; in View mode it shows only when some detail text is
    ''' present.
    ''' </summary>
    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If CardTransaction_StatusDetail = "" Then
                            CardTransaction_StatusDetail_Visible = False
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
    ''' <summary>
    ''' Parent card transaction as a nullable Guid from the main link; it is Nothing when the link
    ''' is absent.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public Overloads ReadOnly Property CardTransaction_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return CardTransaction_CardTransactionLK?.ParentCardTransaction
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the parent transaction, from the hook or from language key
    ''' "ParentCardTransaction".
    ''' </summary>
    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("CardTransaction_ParentCardTransaction", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return strF
        End Get
    End Property


#End Region

#Region "Refund CardTransaction LinkLevel1"

    ''' <summary>
    ''' Refunded value read from the second link, RefundCardTransaction_CardTransactionLK, whose
    ''' columns are tagged with the same tblCardTransaction table. An absent refund link reads as 0,
    ''' so under the visibility rule below the field is hidden in View mode in that case.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public Overloads ReadOnly Property RefundCardTransaction_RefundedValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(RefundCardTransaction_CardTransactionLK?.RefundedValue, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the refunded amount, formatted like CardTransaction_TransValue_Formatted
    ''' with the current culture. An absent link, read as 0, produces a zero amount such as "$0.00"
    ''' under en-US rather than an empty string.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_RefundedValue_Formatted As String
        Get
            Dim strF As String = ""
            If UserGetFormattedValue("RefundCardTransaction_RefundedValue", strF) = False Then
                strF = String.Format("{0:c}", RefundCardTransaction_RefundedValue)
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Caption for the refunded value, from the hook or from language key "RefundedValue".
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_RefundedValue_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("RefundCardTransaction_RefundedValue", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the refunded value, with the same tiers as the other field flags.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A Decimal compared with Nothing tests for 0, so a refund of 0.00 or an
                        ' absent link hides the field in View mode.
                        If RefundCardTransaction_RefundedValue = Nothing Then
                            RefundCardTransaction_RefundedValue_Visible = False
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
    ''' <summary>
    ''' Option flags for the refund status use their own keys prefixed RefundCardTransaction_. A
    ''' user hook can therefore hide an option for refunds while leaving the matching
    ''' CardTransaction_ option visible.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_Status_Creating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_Status_Creating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the refund "Failed" option: it is True unless the hook returns Hide or an unhandled
    ''' value.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_Status_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_Status_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the refund "Success" option, under the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_Status_Success_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_Status_Success")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Status detail of the refund link, with a MaxLength of 250 like the main transaction's field.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public Overloads ReadOnly Property RefundCardTransaction_StatusDetail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StatusDetail Value)"
            Else
                Return RefundCardTransaction_CardTransactionLK?.StatusDetail
            End If
        End Get
    End Property


    ''' <summary>
    ''' Uses the same language key "StatusDetail" as the main transaction's caption, so both
    ''' captions match unless UserGetLabelDsc tells them apart by their different property keys.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_StatusDetail_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("RefundCardTransaction_StatusDetail", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the refund status detail, keyed separately from the main transaction's flag.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing or "" hides the field in View mode, because Visual Basic's
                        ' string = treats them as equal.
                        If RefundCardTransaction_StatusDetail = "" Then
                            RefundCardTransaction_StatusDetail_Visible = False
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
    ''' <summary>
    ''' Parent card transaction read from the refund link as a nullable Guid; it is Nothing when
    ''' that link is absent.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public Overloads ReadOnly Property RefundCardTransaction_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return RefundCardTransaction_CardTransactionLK?.ParentCardTransaction
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the refund's parent transaction; it shares language key "ParentCardTransaction"
    ''' with the main link's caption.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_ParentCardTransaction_Label As String
        Get
            Dim strF As String = ""
            If UserGetLabelDsc("RefundCardTransaction_ParentCardTransaction", strF) = False Then
                strF = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return strF
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the refund's parent transaction, with the same three tiers as the other field
    ''' flags.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Is Nothing is the emptiness test for a nullable Guid, so any Guid that
                        ' has a value keeps the field visible in View mode.
                        If RefundCardTransaction_ParentCardTransaction Is Nothing Then
                            RefundCardTransaction_ParentCardTransaction_Visible = False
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


#End Region

End Class
