' Exposes the fields of a looked-up card transaction record as read-only properties on a schedule
' line, and gives each field a label, a visibility flag and, for the date and the two amounts, a
' formatted string. Every CardTransaction4_ value getter reads through
' CardTransaction4_CardTransactionLK. When its backing field is empty, each getter returns its
' type's default, and the Auto visibility rules hide that default in the default view mode. Labels
' and formatted strings first ask a user hook and only fall back to a text lookup or a built-in
' format when the hook returns False. Assigning the lookup copies its ID into CardTransaction4 and
' flags either the parent collection or this line as modified. In design mode every value getter
' returns a fixed placeholder, so designers never touch the lookup.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Class CardScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " View Model "

    ''' <summary>
    ''' The caption for the CardTransaction3 refunded amount, built the same way as every other
    ''' _Label property here: the user hook gets the first chance, and the text lookup keyed by the
    ''' column name supplies the fallback.
    ''' </summary>
    Public Overloads ReadOnly Property CardTransaction3_RefundedValue_Label() As String
        Get
            ' The result starts empty and is handed to the hook. If the hook returns True,
            ' whatever result holds afterwards is returned unchanged, so an override that reports
            ' success without filling it yields an empty caption rather than the fallback.
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction3_RefundedValue), result) = False Then
                ' The first argument is the lookup key and the second is the text used when no
                ' entry exists, so a missing translation still shows "Refunded Value".
                result = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the CardTransaction3 refunded amount is shown, using the same three-way rule
    ''' as every _Visible property in this file.
    ''' </summary>
    Public ReadOnly Property CardTransaction3_RefundedValue_Visible As Boolean
        Get
            ' The hook result wins outright when it is ReturnTrue or ReturnFalse, and the value
            ' itself is only inspected for Auto.
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction3_RefundedValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only the default view mode hides empty values; every other view mode shows
                    ' the field even when it is zero, so a form that switches mode will reveal
                    ' blank fields.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A refunded amount of exactly zero counts as empty, so a line with
                        ' nothing refunded hides the field in the default view, while 0.01 shows
                        ' it.
                        If CardTransaction3_RefundedValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' visibility option added to the enum defaults to hidden here until this Select is
                ' extended.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The navigation lookup behind every CardTransaction4_ property below. Its getter returns only
    ''' the backing field, so each dependent getter sees Nothing until that field has been assigned
    ''' through the setter or elsewhere in the class.
    ''' </summary>
    Public Property CardTransaction4_CardTransactionLK As LKCardTransactionViewModel
        Get
            ' When CardTransaction4 has no value, the comparison is skipped entirely and the
            ' current field, possibly Nothing, is returned.
            If CardTransaction4.HasValue Then
                ' The field counts as stale either when it is unset or when it holds a record
                ' whose ID differs from CardTransaction4. OrElse stops the ID from being read on
                ' Nothing.
                If m_CardTransaction4_CardTransactionLK Is Nothing OrElse m_CardTransaction4_CardTransactionLK.ID <> CardTransaction4 Then
                    Task.Run(Async Function()
                             End Function)
                End If
            End If
            ' Whatever the branch above did, the getter itself never assigns the field, so callers
            ' may receive Nothing or a record for a different ID.
            Return m_CardTransaction4_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' The field is stored first, even when value is Nothing. Clearing the lookup this way
            ' leaves CardTransaction4 and the modified flags untouched.
            m_CardTransaction4_CardTransactionLK = value
            ' A nullable comparison with CardTransaction4 equal to Nothing yields Nothing rather
            ' than True, so the explicit Is Nothing test is what makes an unset key count as
            ' different. If the key already equals the new ID, nothing is written or flagged.
            If m_CardTransaction4_CardTransactionLK IsNot Nothing AndAlso (CardTransaction4 <> m_CardTransaction4_CardTransactionLK.ID OrElse CardTransaction4 Is Nothing) Then
                ' Copying the ID keeps the key and the lookup in step. The getter's staleness test
                ' compares these two, so skipping this line would make the getter treat the new
                ' record as mismatched.
                CardTransaction4 = m_CardTransaction4_CardTransactionLK.ID
                ' An attached line reports its change through ParentCollection.Modified rather
                ' than its own flag, so saving logic that checks only Me.Modified on an attached
                ' line will not see this edit.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CardTransaction4_DisplayName As String
        Get
            ' Designers get a fixed marker instead of dereferencing a lookup that is never
            ' populated at design time.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The null-conditional returns Nothing when no lookup is held, so bindings show a
            ' blank rather than throwing.
            Return Me.CardTransaction4_CardTransactionLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the source table and column for this value. The read-only getter
    ''' exposes the lookup's field and offers no path to edit it here.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Debtor")>
    Public Overloads ReadOnly Property CardTransaction4_Debtor As Guid
        Get
            ' Design mode returns a fixed placeholder Guid, so designers never touch the lookup.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing on a Guid property yields the default Guid rather than null, so
            ' callers cannot tell a missing lookup from an empty debtor key.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.Debtor
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_Debtor_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_Debtor), result) = False Then
                result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so under Auto the debtor field is always shown, unlike
    ''' the string and number fields that hide their defaults.
    ''' </summary>
    Public ReadOnly Property CardTransaction4_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Exposes the lookup's transaction date. The Date type means a missing lookup surfaces as the
    ''' default date, not null.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public Overloads ReadOnly Property CardTransaction4_TransDate As Date
        Get
            ' VB converts this string literal to a Date at run time, so the placeholder depends on
            ' the current culture accepting that date form.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Nothing converts to the default Date value, which the _Visible rule below treats as
            ' empty.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.TransDate
        End Get
    End Property

    ''' <summary>
    ''' Text form of the transaction date, with a user formatting hook taking priority over the
    ''' built-in pattern.
    ''' </summary>
    Public Overloads ReadOnly Property CardTransaction4_TransDate_Formatted As String
        Get
            Dim result As String = ""
            ' As with the labels, a True return keeps whatever result holds afterwards, even if it
            ' is still empty.
            If Me.UserGetFormattedValue(NameOf(CardTransaction4_TransDate), result) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. Month names come from the UI culture here, whereas the currency strings
                ' below use the current culture. A missing lookup formats the default date rather
                ' than an empty string.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction4_TransDate)
            End If
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_TransDate_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_TransDate), result) = False Then
                result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_TransDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Comparing with Nothing compares with the default Date, so the field
                        ' hides exactly when the lookup is missing or the stored date is that
                        ' default.
                        If CardTransaction4_TransDate = Nothing Then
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

    ''' <summary>
    ''' The transaction amount. Decimal cannot be null, so a missing lookup and a zero-value
    ''' transaction look identical to every consumer.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public Overloads ReadOnly Property CardTransaction4_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Return Nothing gives 0D here, which the visibility rule then hides in the default
            ' view.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.TransValue
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the transaction amount, overridable through the user formatting hook.
    ''' </summary>
    Public Overloads ReadOnly Property CardTransaction4_TransValue_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue(NameOf(CardTransaction4_TransValue), result) = False Then
                ' With no provider argument, "c" uses the thread's current culture. For example,
                ' 1234.5 renders as $1,234.50 under en-US and as 1.234,50 € under de-DE. A missing
                ' lookup renders the currency form of zero.
                result = String.Format("{0:c}", CardTransaction4_TransValue)
            End If
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_TransValue_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_TransValue), result) = False Then
                result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_TransValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Zero hides the amount in the default view whether it came from a missing
                        ' lookup or a real zero-value transaction.
                        If CardTransaction4_TransValue = 0 Then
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

    ''' <summary>
    ''' The invoice transaction key from the lookup. Being a non-nullable Guid, it reads as the
    ''' default Guid both when the lookup is missing and when the record holds that value.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public Overloads ReadOnly Property CardTransaction4_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same defaulting as the debtor key: Nothing becomes the default Guid, not null.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.InvoiceTransID
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_InvoiceTransID_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_InvoiceTransID), result) = False Then
                result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with the debtor, both Auto branches show the field, so it is hidden only when the hook
    ''' says ReturnFalse or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property CardTransaction4_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_InvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The card transaction reference text. MaxLength in the attribute is metadata only, because
    ''' this getter reads the value straight from the lookup without trimming.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public Overloads ReadOnly Property CardTransaction4_CardTransRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardTransRef Value)"
            ' String properties return a true null when the lookup is missing, unlike the
            ' value-type properties above.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.CardTransRef
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_CardTransRef_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_CardTransRef), result) = False Then
                result = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_CardTransRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_CardTransRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' In VB, comparing a string with "" is True for both Nothing and an empty
                        ' string, so a missing lookup and a blank reference both hide the field.
                        If CardTransaction4_CardTransRef = "" Then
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

    ''' <summary>
    ''' The authorisation code from the lookup, with a declared column length of 50 in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction4_AuthorisationCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AuthorisationCode Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.AuthorisationCode
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_AuthorisationCode_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_AuthorisationCode), result) = False Then
                result = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_AuthorisationCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_AuthorisationCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' The same VB string comparison applies here, so null and empty codes
                        ' behave alike and both hide the field in the default view.
                        If CardTransaction4_AuthorisationCode = "" Then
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

    ''' <summary>
    ''' The security key text from the lookup, exposed read-only like the other string fields.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction4_SecurityKey As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SecurityKey Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.SecurityKey
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_SecurityKey_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_SecurityKey), result) = False Then
                result = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_SecurityKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_SecurityKey))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' The field is hidden in the default view when the key is Nothing or
                        ' empty, and shown in every other view mode regardless.
                        If CardTransaction4_SecurityKey = "" Then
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

    ''' <summary>
    ''' The customer reference carried by the lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction4_CustomerRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CustomerRef Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.CustomerRef
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_CustomerRef_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_CustomerRef), result) = False Then
                result = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_CustomerRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_CustomerRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A null or empty reference hides the field under Auto in the default
                        ' view.
                        If CardTransaction4_CustomerRef = "" Then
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

    ''' <summary>
    ''' The card's last four digits, stored as text with a declared length of 4.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public Overloads ReadOnly Property CardTransaction4_Last4Digits As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.Last4Digits
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_Last4Digits_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_Last4Digits), result) = False Then
                result = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_Last4Digits_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_Last4Digits))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Because the value is text, a stored value of "0000" is not empty and
                        ' stays visible; only Nothing or "" hide it.
                        If CardTransaction4_Last4Digits = "" Then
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

    ''' <summary>
    ''' The card type text from the lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction4_CardType As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardType Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.CardType
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_CardType_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_CardType), result) = False Then
                result = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_CardType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_CardType))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Hidden in the default view when the card type is null or empty.
                        If CardTransaction4_CardType = "" Then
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

    ''' <summary>
    ''' The expiry text from the lookup, with a declared length of 5.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public Overloads ReadOnly Property CardTransaction4_Expires As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Expires Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.Expires
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_Expires_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_Expires), result) = False Then
                result = EnsembleViewModel.GetTextString("Expires", "Expires")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_Expires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_Expires))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' The expiry is treated as text, so only null or empty hides it; its
                        ' format is not checked.
                        If CardTransaction4_Expires = "" Then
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

    ''' <summary>
    ''' The one-character status code from the lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public Overloads ReadOnly Property CardTransaction4_Status As String
        Get
            ' The design-mode placeholder is descriptive text rather than a real status code.
            If Bootstrapper.isDesignMode Then Return "(Status Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.Status
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_Status_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_Status), result) = False Then
                result = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A null or empty status hides the field in the default view. Any
                        ' non-empty code, whatever it means, shows it.
                        If CardTransaction4_Status = "" Then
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

    ''' <summary>
    ''' The longer status description, declared with a length of 250.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public Overloads ReadOnly Property CardTransaction4_StatusDetail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StatusDetail Value)"
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.StatusDetail
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_StatusDetail_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_StatusDetail), result) = False Then
                result = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_StatusDetail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_StatusDetail))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Hidden in the default view when the detail is null or empty.
                        If CardTransaction4_StatusDetail = "" Then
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

    ''' <summary>
    ''' The transaction type as an integer. A missing lookup reads as 0.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public Overloads ReadOnly Property CardTransaction4_TransType As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Nothing becomes 0 for an Integer, so a real type code of 0 cannot be told apart from
            ' a missing lookup.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.TransType
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_TransType_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_TransType), result) = False Then
                result = EnsembleViewModel.GetTextString("TransType", "Trans Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_TransType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_TransType))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A type of 0 hides the field in the default view, so any stored type
                        ' coded as 0 is never shown there under Auto.
                        If CardTransaction4_TransType = 0 Then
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

    ''' <summary>
    ''' The transaction number. It uses the same integer defaulting as the type.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public Overloads ReadOnly Property CardTransaction4_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.TransNo
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_TransNo_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_TransNo), result) = False Then
                result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_TransNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_TransNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A number of 0, including the 0 that stands in for a missing lookup,
                        ' hides the field in the default view.
                        If CardTransaction4_TransNo = 0 Then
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

    ''' <summary>
    ''' The parent transaction key. Unlike the other Guid fields it is nullable, so a missing lookup
    ''' gives null rather than the default Guid.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public Overloads ReadOnly Property CardTransaction4_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' On a Guid? property, Return Nothing yields null, which keeps "no parent" distinct
            ' from any real key.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.ParentCardTransaction
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_ParentCardTransaction_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_ParentCardTransaction), result) = False Then
                result = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_ParentCardTransaction_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_ParentCardTransaction))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Is Nothing catches both a missing lookup and a record with no parent, so
                        ' the field hides in the default view for either.
                        If CardTransaction4_ParentCardTransaction Is Nothing Then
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

    ''' <summary>
    ''' The refunded amount from the CardTransaction4 lookup, paralleling the CardTransaction3
    ''' visibility rule at the top of the file.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public Overloads ReadOnly Property CardTransaction4_RefundedValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' A missing lookup reads as 0D, so it cannot be told apart from a transaction with
            ' nothing refunded.
            If Me.CardTransaction4_CardTransactionLK Is Nothing Then Return Nothing
            Return Me.CardTransaction4_CardTransactionLK.RefundedValue
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the refunded amount, overridable through the user formatting hook.
    ''' </summary>
    Public Overloads ReadOnly Property CardTransaction4_RefundedValue_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue(NameOf(CardTransaction4_RefundedValue), result) = False Then
                ' This also formats with the current culture, so a missing lookup shows the
                ' currency form of zero instead of a blank.
                result = String.Format("{0:c}", CardTransaction4_RefundedValue)
            End If
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property CardTransaction4_RefundedValue_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(CardTransaction4_RefundedValue), result) = False Then
                result = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the refunded amount follows the same three-way rule as the transaction value.
    ''' </summary>
    Public ReadOnly Property CardTransaction4_RefundedValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CardTransaction4_RefundedValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Zero, whether real or caused by a missing lookup, hides the refund in
                        ' the default view, while any non-zero refund shows it.
                        If CardTransaction4_RefundedValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' An unhandled visibility code hides the field, as in every other _Visible
                ' property here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
