' Exposes read-only fields of a card schedule line and of one linked card transaction for display.
' Each field comes with a label and a visibility flag, and date and amount fields also get a
' formatted string. CardSchedule_* values are read through CardSchedule_CardScheduleLK.
' CardTransaction1_* values are read through CardTransaction1_CardTransactionLK, which caches a
' lookup object matched to the CardTransaction1 ID and starts a background load when the two
' disagree. Each value getter here returns a fixed placeholder in design mode, and the type's
' default (Nothing) when no lookup object is present. Labels and visibility first ask per-field
' user hooks keyed by the property name, and only then fall back to built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class CardScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the CardTransRef field of the schedule is shown. Show and Hide from the user
    ''' hook decide outright. Default defers to ViewMode: in Read mode the field appears only when
    ''' it has a value, and in any other mode it always appears. Every sibling _Visible property
    ''' below follows this same shape, apart from the two Guid fields, which skip the emptiness
    ''' test.
    ''' </summary>
    Public ReadOnly Property CardSchedule_CardTransRef_Visible As Boolean
        Get
            ' The hook is keyed by the string "CardSchedule_CardTransRef", not by the property
            ' itself, so renaming the property without changing this string would make the hook
            ' look up a different key.
            Select Case UserCodeCheckVisibility("CardSchedule_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' VB string equality treats Nothing and "" alike, so a missing value
                            ' hides the field in Read mode just as an empty one does.
                            If CardSchedule_CardTransRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any hook result other than Show, Hide or Default falls through to here and hides
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the last-four-digits value from the schedule lookup. The attribute names column
    ''' Last4Digits of tblCardSchedule with MaxLength 4, matching a four-character value.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardSchedule_Last4Digits As String
        Get
            ' In design mode a literal placeholder is returned before the lookup is touched, so a
            ' designer surface shows text without any data being loaded.
            If Bootstrapper.isDesignMode = True Then Return "(Last4Digits Value)"
            ' The lookup property is read once into a local, so the null test and the member read
            ' below apply to the same object.
            Dim oLK = CardSchedule_CardScheduleLK
            ' With no schedule lookup the field is Nothing, which the matching _Visible property
            ' treats as empty.
            If oLK Is Nothing Then Return Nothing
            Return oLK.Last4Digits
        End Get
    End Property
    ''' <summary>
    ''' Label text for the schedule Last4Digits field, built the same way as every other _Label
    ''' property here.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Last4Digits_Label As String
        Get
            Dim strReturn As String = ""
            ' The user hook is consulted first, keyed by the property name. The fallback text is
            ' used only when the hook returns False; otherwise strReturn is returned as the hook
            ' leaves it.
            If UserGetLabelDsc("CardSchedule_Last4Digits", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the schedule Last4Digits field, using the Show/Hide/Default rule described on
    ''' CardSchedule_CardTransRef_Visible.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Worked case in Read mode: a lookup holding "1234" gives True, while
                            ' a missing lookup gives Nothing, which compares equal to "" and so
                            ' gives False.
                            If CardSchedule_Last4Digits = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Card type from the schedule lookup; the attribute allows up to 50 characters for column
    ''' CardType of tblCardSchedule.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardSchedule_CardType As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(CardType Value)"
            Dim oLK = CardSchedule_CardScheduleLK
            ' A missing lookup yields Nothing rather than throwing, so the label and visibility
            ' properties can still be evaluated.
            If oLK Is Nothing Then Return Nothing
            Return oLK.CardType
        End Get
    End Property
    Public ReadOnly Property CardSchedule_CardType_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardSchedule_CardType", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("CardType", "Card Type") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the schedule CardType field; in Read mode it hides when the card type is
    ''' missing or empty.
    ''' </summary>
    Public ReadOnly Property CardSchedule_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardSchedule_CardType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Expiry text from the schedule lookup; the attribute caps column Expires at 5 characters.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardSchedule_Expires As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(Expires Value)"
            Dim oLK = CardSchedule_CardScheduleLK
            ' A missing lookup returns Nothing, and the Read-mode visibility check then hides the
            ' field.
            If oLK Is Nothing Then Return Nothing
            Return oLK.Expires
        End Get
    End Property
    Public ReadOnly Property CardSchedule_Expires_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardSchedule_Expires", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Expires", "Expires") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the schedule Expires field; outside Read mode the field shows even when
    ''' empty.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardSchedule_Expires = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cached lookup for the transaction whose ID is held in CardTransaction1. Every
    ''' CardTransaction1_* property below reads through this getter, so any one of them can start a
    ''' load.
    ''' </summary>
    Public Property CardTransaction1_CardTransactionLK As LKCardTransactionViewModel
        Get
            ' When CardTransaction1 has no value, no load starts and the field is returned as is.
            ' That field may still hold the object from an earlier ID.
            If CardTransaction1.HasValue Then
                ' A load is started when nothing is cached or when the cached object's ID differs
                ' from CardTransaction1.
                If m_CardTransaction1_CardTransactionLK Is Nothing OrElse
                        m_CardTransaction1_CardTransactionLK.ID <> CardTransaction1 Then
                    ' The load runs on a thread-pool task that the getter does not await. Until
                    ' the task assigns the field, every read still sees the cache as empty or
                    ' mismatched and starts another load. Any exception from the lookup stays
                    ' inside the task and never reaches the code reading this property.
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await EnsureCardTransaction1_CardTransactionLKLoaded()
                                                    End Function)
                End If
            End If
            ' Returns at once without waiting for the load. After CardTransaction1 changes from
            ' one ID to another, reads keep returning the lookup for the old ID until the load
            ' replaces the field.
            Return m_CardTransaction1_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' The value is stored before any check, so assigning Nothing empties the cache and
            ' leaves CardTransaction1 unchanged.
            m_CardTransaction1_CardTransactionLK = value
            ' When CardTransaction1 has no value, the <> comparison yields Nothing rather than
            ' True, so the explicit HasValue test is what lets the ID be copied in that case.
            If m_CardTransaction1_CardTransactionLK IsNot Nothing AndAlso
                    (CardTransaction1 <> m_CardTransaction1_CardTransactionLK.ID OrElse
                     Not CardTransaction1.HasValue) Then
                ' Copying the lookup's ID into CardTransaction1 makes the getter's ID match hold,
                ' so later reads do not start another load.
                CardTransaction1 = m_CardTransaction1_CardTransactionLK.ID
                ' The change is flagged on the parent collection when this line is attached to
                ' one, and on this item otherwise.
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Display name of the linked transaction, or Nothing while no lookup is cached.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_DisplayName As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
            Dim oLK = CardTransaction1_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Debtor identifier of the linked transaction, from column Debtor of tblCardTransaction.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Debtor")>
    Public ReadOnly Property CardTransaction1_Debtor As Guid
        Get
            ' In design mode a fixed Guid is returned without reading the lookup.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oLK = CardTransaction1_CardTransactionLK
            ' For a Guid, Return Nothing gives the default Guid value, not a null reference.
            If oLK Is Nothing Then Return Nothing
            Return oLK.Debtor
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_Debtor_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_Debtor", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Debtor", "Debtor") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Debtor. There is no emptiness test, so under Default the field is shown in
    ''' every ViewMode.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Read mode returns True unconditionally, so both ViewMode branches
                            ' give the same result.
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
    ''' Transaction date of the linked card transaction.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction1_TransDate As Date
        Get
            ' The design-mode placeholder date is converted from text by CDate, which parses
            ' according to the current culture.
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            Dim oLK = CardTransaction1_CardTransactionLK
            ' For Date, Return Nothing gives the default Date value, the minimum date, and the
            ' visibility check below relies on that.
            If oLK Is Nothing Then Return Nothing
            Return oLK.TransDate
        End Get
    End Property
    ''' <summary>
    ''' Display text for the transaction date. The user hook is consulted first, keyed by the
    ''' property name.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("CardTransaction1_TransDate", strReturn) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name taken from the UI
                ' culture, and a two-digit year. A missing lookup therefore formats the default
                ' minimum date rather than producing an empty string.
                strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction1_TransDate)
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Label for the transaction date, falling back to the spaced text "Trans Date" when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransDate_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_TransDate", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("TransDate", "Trans Date") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for TransDate under the usual Show/Hide/Default rule.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Comparing to Nothing compares to the default Date, so a missing
                            ' lookup hides the date in Read mode, while any real date shows it.
                            If CardTransaction1_TransDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount of the linked transaction; the design-mode value is 1.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction1_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then Return 1
            Dim oLK = CardTransaction1_CardTransactionLK
            ' For Decimal, Return Nothing gives 0, so a missing lookup and a zero amount look
            ' identical to callers.
            If oLK Is Nothing Then Return Nothing
            Return oLK.TransValue
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the amount. The user hook is asked first and can supply its own
    ''' formatting.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransValue_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("CardTransaction1_TransValue", strReturn) = False Then
                ' No format provider is passed here, so "c" uses the current culture, unlike
                ' TransDate, which uses the UI culture. A missing lookup yields 0 and so formats
                ' as a zero currency amount.
                strReturn = String.Format("{0:c}", CardTransaction1_TransValue)
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_TransValue_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_TransValue", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("TransValue", "Trans Value") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for TransValue under the Show/Hide/Default rule.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' = Nothing on a Decimal means = 0. In Read mode an amount of 0 hides
                            ' the field and 25.00 shows it, so a genuine zero-value transaction is
                            ' hidden just like a missing one.
                            If CardTransaction1_TransValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invoice transaction identifier from the linked transaction, a Guid that defaults when no
    ''' lookup is cached.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction1_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oLK = CardTransaction1_CardTransactionLK
            ' As with Debtor, Return Nothing here produces the default Guid.
            If oLK Is Nothing Then Return Nothing
            Return oLK.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_InvoiceTransID_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_InvoiceTransID", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for InvoiceTransID; under Default it is shown in every ViewMode, with no
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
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
    ''' Transaction reference from the linked transaction; the attribute allows up to 100
    ''' characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction1_CardTransRef As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(CardTransRef Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing, which the visibility check treats as empty.
            If oLK Is Nothing Then Return Nothing
            Return oLK.CardTransRef
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_CardTransRef_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_CardTransRef", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the transaction CardTransRef; the key string differs from the schedule's
    ''' "CardSchedule_CardTransRef", so the two fields can be controlled separately.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' In Read mode a missing lookup and an empty reference both hide the
                            ' field.
                            If CardTransaction1_CardTransRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Authorisation code of the linked transaction, up to 50 characters per the attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property CardTransaction1_AuthorisationCode As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(AuthorisationCode Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.AuthorisationCode
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_AuthorisationCode_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_AuthorisationCode", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AuthorisationCode; in Read mode it shows only when a code is present.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_AuthorisationCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SecurityKey column value of the linked transaction, read straight from the lookup with no
    ''' transformation.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property CardTransaction1_SecurityKey As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(SecurityKey Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.SecurityKey
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_SecurityKey_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_SecurityKey", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("SecurityKey", "Security Key") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for SecurityKey under the Show/Hide/Default rule; in Read mode an empty value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_SecurityKey = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Customer reference of the linked transaction, up to 50 characters per the attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardTransaction1_CustomerRef As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(CustomerRef Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.CustomerRef
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_CustomerRef_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_CustomerRef", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CustomerRef; outside Read mode it is shown even when empty.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_CustomerRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last four digits held on the transaction itself, separate from the schedule's Last4Digits
    ''' above, and also limited to 4 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardTransaction1_Last4Digits As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(Last4Digits Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.Last4Digits
        End Get
    End Property
    ''' <summary>
    ''' Label lookup uses key "CardTransaction1_Last4Digits", so a user label can differ from the
    ''' schedule's, while the fallback text is the same.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Last4Digits_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_Last4Digits", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the transaction Last4Digits; in Read mode it hides when the value is empty or
    ''' missing.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_Last4Digits = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Card type recorded on the transaction, up to 50 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardTransaction1_CardType As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(CardType Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.CardType
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_CardType_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_CardType", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("CardType", "Card Type") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the transaction CardType under the usual rule.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_CardType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Expiry text recorded on the transaction, up to 5 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardTransaction1_Expires As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(Expires Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.Expires
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_Expires_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_Expires", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Expires", "Expires") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the transaction Expires field; an empty value hides it only in Read mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_Expires = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status of the linked transaction; the attribute sets MaxLength 1 for column Status.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property CardTransaction1_Status As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(Status Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.Status
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_Status_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_Status", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Status", "Status") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Status; in Read mode it hides when the status is empty.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Longer status text for the transaction, up to 250 characters.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property CardTransaction1_StatusDetail As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(StatusDetail Value)"
            Dim oLK = CardTransaction1_CardTransactionLK
            ' No lookup gives Nothing.
            If oLK Is Nothing Then Return Nothing
            Return oLK.StatusDetail
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_StatusDetail_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_StatusDetail", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for StatusDetail under the Show/Hide/Default rule.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If CardTransaction1_StatusDetail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric transaction type of the linked transaction; the design-mode value is 1.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public ReadOnly Property CardTransaction1_TransType As Int32
        Get
            If Bootstrapper.isDesignMode = True Then Return 1
            Dim oLK = CardTransaction1_CardTransactionLK
            ' For Int32, Return Nothing gives 0.
            If oLK Is Nothing Then Return Nothing
            Return oLK.TransType
        End Get
    End Property
    Public ReadOnly Property CardTransaction1_TransType_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_TransType", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("TransType", "Trans Type") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility for TransType under the usual rule.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1_TransType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' = Nothing on an Int32 means = 0, so in Read mode type 0 hides the
                            ' field just as a missing lookup does, while type 1 shows it.
                            If CardTransaction1_TransType = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Transaction number of the linked transaction; the design-mode value is 1.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public ReadOnly Property CardTransaction1_TransNo As Int32
        Get
            If Bootstrapper.isDesignMode = True Then Return 1
            Dim oLK = CardTransaction1_CardTransactionLK
            ' For Int32, Return Nothing gives 0, so a missing lookup reads as transaction number
            ' 0.
            If oLK Is Nothing Then Return Nothing
            Return oLK.TransNo
        End Get
    End Property
    ''' <summary>
    ''' Label for TransNo, falling back to "Trans No" when the user hook returns False.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_TransNo_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("CardTransaction1_TransNo", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("TransNo", "Trans No") 'applies SentenceCase to Field Name if no Label is specified
            End If
            Return strReturn
        End Get
    End Property

End Class
