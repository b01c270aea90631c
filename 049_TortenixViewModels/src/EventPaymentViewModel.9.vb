' Exposes display-ready fields of a payment's linked card transaction and card schedule. Each
' field has a value getter, a _Label getter and a _Visible getter, plus a _Formatted getter for
' money and dates. These consult user hooks keyed by the field name before falling back to
' built-in text, rules and formats. Transaction values are read through
' CardTransaction_CardTransactionLK. Schedule values are read through CardSchedule_CardScheduleLK,
' whose getter starts a background load keyed by CardSchedule and whose setter stores the result,
' so schedule values read as defaults until that load completes; because _Visible getters read the
' value getters, checking visibility can itself start the load.
Imports Tortenix.Models, Tortenix.Core.ViewModels, Tortenix.Core
Partial Public Class EventPaymentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Every _Visible property here follows the same rule. An explicit Hidden or Visible from
    ''' UserCodeCheckVisibility wins. With NotSet, modes other than View always show the field,
    ''' while View hides it when the value is empty: "" for strings, 0 for numbers, Date.MinValue
    ''' for dates, no value for Guid?. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
        Get
            ' The key passed to the hook is the property name without its _Visible suffix, the
            ' same pattern every field in this file uses for its label and formatter keys, so an
            ' override registered under this string stops applying if the string is changed.
            Select Case Me.UserCodeCheckVisibility("CardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' ViewMode is looked at only after the hook has returned NotSet, so a hook
                    ' answer of Visible shows the field in View mode even when its value is empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so this also
                        ' hides the field when no card transaction is linked and the ?. read
                        ' returns Nothing.
                        If CardTransaction_CardTransRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the source table, the column and a 50-character limit for the editor;
    ''' this getter does not check the length of what it returns.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_AuthorisationCode As String
        Get
            ' In design mode a placeholder is returned so the designer has text to show without a
            ' loaded transaction. The visibility check then sees a non-empty value and shows the
            ' field.
            If Bootstrapper.isDesignMode Then
                Return "(AuthorisationCode Value)"
            Else
                ' The ?. read yields Nothing when CardTransaction_CardTransactionLK is Nothing,
                ' and the View-mode check further down treats that Nothing the same as an empty
                ' code.
                Return CardTransaction_CardTransactionLK?.AuthorisationCode
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
        Get
            ' result starts as "" and is replaced by the text lookup only when the hook reports
            ' False; when the hook reports True, whatever result then holds is returned as the
            ' label.
            Dim result As String = ""
            ' A label supplied through UserGetLabelDsc takes precedence. Otherwise the text is
            ' looked up by the field key, passing the English caption alongside it.
            If Not Me.UserGetLabelDsc("CardTransaction_AuthorisationCode", result) Then result = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The test is exact equality with "", so a code made only of spaces counts
                        ' as non-empty and still shows the field in View mode.
                        If CardTransaction_AuthorisationCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_SecurityKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SecurityKey Value)"
            Else
                ' The key is returned exactly as the linked transaction holds it, and is Nothing
                ' when no transaction is linked.
                Return CardTransaction_CardTransactionLK?.SecurityKey
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim result As String = ""
            ' The text lookup is keyed by the bare column name "SecurityKey", while the user hook
            ' is asked with the prefixed name, so a label override can target this field alone
            ' while the default text is shared with any field looked up under the same key.
            If Not Me.UserGetLabelDsc("CardTransaction_SecurityKey", result) Then result = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_SecurityKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CustomerRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerRef Value)"
            Else
                ' As with the other transaction text fields, a missing transaction gives Nothing
                ' here, which the View-mode check counts as empty.
                Return CardTransaction_CardTransactionLK?.CustomerRef
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim result As String = ""
            ' When the hook returns False the text lookup runs on every read of this label; the
            ' getter keeps no cached copy.
            If Not Me.UserGetLabelDsc("CardTransaction_CustomerRef", result) Then result = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_CustomerRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor limit here is 4 characters, against 50 for most text fields in this file; the
    ''' getter itself applies no limit.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardTransaction_Last4Digits As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Last4Digits Value)"
            Else
                Return CardTransaction_CardTransactionLK?.Last4Digits
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction_Last4Digits", result) Then result = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_Last4Digits = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CardType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CardType Value)"
            Else
                ' The card type is passed through as stored text, with no mapping or normalising
                ' in this getter.
                Return CardTransaction_CardTransactionLK?.CardType
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction_CardType", result) Then result = EnsembleViewModel.GetTextString("CardType", "Card Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_CardType = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Expires is held as text with a 5-character limit rather than as a Date, so it is tested for
    ''' emptiness as a string and is not compared with Date.MinValue.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardTransaction_Expires As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Expires Value)"
            Else
                Return CardTransaction_CardTransactionLK?.Expires
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim result As String = ""
            ' The field key and the English caption are the same word, so the fallback passed to
            ' the lookup reads exactly like the key.
            If Not Me.UserGetLabelDsc("CardTransaction_Expires", result) Then result = EnsembleViewModel.GetTextString("Expires", "Expires")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_Expires = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status is a one-character code on the transaction; this getter returns it raw, with no
    ''' lookup of a description.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property CardTransaction_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            Else
                Return CardTransaction_CardTransactionLK?.Status
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim result As String = ""
            ' The lookup key "Status" carries no table prefix, so any field looked up with
            ' "Status" gets the same default text, while the user hook still tells this field
            ' apart by its prefixed name.
            If Not Me.UserGetLabelDsc("CardTransaction_Status", result) Then result = EnsembleViewModel.GetTextString("Status", "Status")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' StatusDetail has a 250-character limit, the longest of the transaction text fields here.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property CardTransaction_StatusDetail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StatusDetail Value)"
            Else
                Return CardTransaction_CardTransactionLK?.StatusDetail
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim result As String = ""
            ' As with every label in this file, the default comes from
            ' EnsembleViewModel.GetTextString with an English caption passed alongside the key.
            If Not Me.UserGetLabelDsc("CardTransaction_StatusDetail", result) Then result = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_StatusDetail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Being an Integer, this field's attribute carries no MaxLength, and its emptiness test below
    ''' compares with 0 rather than with "".
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public ReadOnly Property CardTransaction_TransType As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns 1, a non-zero value, so the View-mode check below shows the
                ' field in the designer.
                Return 1
            Else
                ' A missing transaction gives 0, so in View mode a stored 0 and no linked
                ' transaction both hide the field.
                Return If(CardTransaction_CardTransactionLK?.TransType, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransType_Label As String
        Get
            Dim result As String = ""
            ' The label hook and the visibility hook are asked separately with the same field
            ' name, so overriding one does not affect the other.
            If Not Me.UserGetLabelDsc("CardTransaction_TransType", result) Then result = EnsembleViewModel.GetTextString("TransType", "Trans Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_TransType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_TransType = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "TransNo")>
    Public ReadOnly Property CardTransaction_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' As with TransType, 1 keeps the field visible in the designer.
                Return 1
            Else
                ' If(x?.TransNo, 0) folds a missing transaction into 0, so a stored TransNo of 0
                ' cannot be told apart from that and is also hidden in View mode.
                Return If(CardTransaction_CardTransactionLK?.TransNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransNo_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction_TransNo", result) Then result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_TransNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The parent link is nullable, so the getter returns Nothing both when no transaction is
    ''' linked and when the linked one has no parent.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' The Guid? returned in design mode always has a value, so the HasValue test below
                ' shows the field in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return CardTransaction_CardTransactionLK?.ParentCardTransaction
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction_ParentCardTransaction", result) Then result = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The test is HasValue rather than a comparison with a particular Guid, so
                        ' any stored parent value, whatever it is, shows the field in View mode.
                        If Not CardTransaction_ParentCardTransaction.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' 1D in design mode gives the formatted getter a sample amount to render and keeps
                ' the field visible.
                Return 1D
            Else
                Return If(CardTransaction_CardTransactionLK?.RefundedValue, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The formatter hook is tried first with the same field name used by the label and visibility
    ''' hooks; only when it returns False is the currency format applied.
    ''' </summary>
    Public ReadOnly Property CardTransaction_RefundedValue_Formatted As String
        Get
            Dim result As String = ""
            ' Without a user formatter the value uses the "c" format of the current culture; with
            ' en-GB, 1234.5 gives "£1,234.50". A missing transaction shows as a zero amount.
            If Not Me.UserGetFormattedValue("CardTransaction_RefundedValue", result) Then result = String.Format("{0:c}", CardTransaction_RefundedValue)
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim result As String = ""
            ' The formatted-value hook and the label hook are independent, so a custom format
            ' leaves the default label in place and the reverse.
            If Not Me.UserGetLabelDsc("CardTransaction_RefundedValue", result) Then result = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero refund counts as empty and is hidden in View mode, the same as
                        ' when no transaction is linked.
                        If CardTransaction_RefundedValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region " LK Creation Code "

    ''' <summary>
    ''' Lazily loads the schedule lookup for the CardSchedule key. The getter never waits. It
    ''' returns whatever is cached: Nothing on the first read, or the previous schedule after the
    ''' key changes. The fresh lookup arrives later through the setter.
    ''' </summary>
    Public Property CardSchedule_CardScheduleLK As LKCardScheduleViewModel
        Get
            ' CardSchedule is tested with Is Nothing, so it is a nullable key. With no key, no
            ' load starts and the getter returns whatever is cached, which can still be a lookup
            ' loaded for an earlier key.
            If CardSchedule IsNot Nothing Then
                ' A reload starts only when a key is set and the cache is empty or holds a
                ' different schedule. The check runs on every read, so each read made before the
                ' background set completes sees the old value and starts its own load.
                If m_CardSchedule_CardScheduleLK Is Nothing OrElse (m_CardSchedule_CardScheduleLK.ID <> CardSchedule) Then
                    ' The lookup is loaded on a thread-pool thread. An exception from the load stays
                    ' in the task, which nothing awaits. The cache keeps its old value and the next
                    ' read tries again.
                    System.Threading.Tasks.Task.Run(Function() EnsureCardSchedule_CardScheduleLKLoaded())
                End If
            End If
            Return DirectCast(m_CardSchedule_CardScheduleLK, LKCardScheduleViewModel)
        End Get
        Set(value As LKCardScheduleViewModel)
            ' Setting Nothing clears the cache but leaves CardSchedule as it is and marks nothing
            ' modified. The next read with a key set loads the lookup again.
            m_CardSchedule_CardScheduleLK = value
            ' The key is written, and the record marked as changed, only when the new lookup
            ' points at a different schedule. A lookup loaded by the getter has the same ID as
            ' CardSchedule, so loading alone never marks the record as modified.
            If m_CardSchedule_CardScheduleLK IsNot Nothing AndAlso (CardSchedule Is Nothing OrElse CardSchedule <> m_CardSchedule_CardScheduleLK.ID) Then
                ' Writing CardSchedule here keeps the key and the cached lookup in step, so the
                ' next getter read finds matching IDs and starts no further load.
                CardSchedule = m_CardSchedule_CardScheduleLK.ID
                ' An attached item reports the change on its parent collection. A detached one
                ' flags itself through the CommonViewModel base.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
#End Region

    Public ReadOnly Property CardSchedule_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns fixed text without reading CardSchedule_CardScheduleLK, so
                ' no background load starts in the designer; the same holds for every schedule
                ' field below.
                Return "(DisplayName)"
            Else
                ' Reading the display name can start the schedule load. Until that load completes,
                ' this is Nothing.
                Return CardSchedule_CardScheduleLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblCardSchedule", "InvoiceTransID")>
    Public ReadOnly Property CardSchedule_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Until the background load sets the lookup, this returns the default Guid rather
                ' than the schedule's value.
                Return If(CardSchedule_CardScheduleLK?.InvoiceTransID, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property CardSchedule_InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            ' The user hook is asked with "CardSchedule_InvoiceTransID" while the text lookup uses
            ' "InvoiceTransID", matching the split used for the transaction fields.
            If Not Me.UserGetLabelDsc("CardSchedule_InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_InvoiceTransID_Visible As Boolean
        Get
            ' With NotSet returning True in both branches, only an explicit Hidden, or an enum
            ' value outside the three handled, hides this field.
            Select Case Me.UserCodeCheckVisibility("CardSchedule_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Unlike the other fields, both branches show the field, so in View mode the
                    ' invoice transaction ID appears even when no schedule is loaded and the
                    ' default Guid is returned.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardSchedule", "TotalDue")>
    Public ReadOnly Property CardSchedule_TotalDue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' 1D in design mode is non-zero, so the TotalDue visibility check shows the field
                ' in the designer.
                Return 1D
            Else
                ' A missing or not-yet-loaded schedule gives 0, which TotalDue_Visible treats as
                ' empty in View mode.
                Return If(CardSchedule_CardScheduleLK?.TotalDue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Formatted As String
        Get
            Dim result As String = ""
            ' With en-GB, a TotalDue of 250 gives "£250.00". Before the schedule loads, the
            ' fallback 0 is formatted, so the text reads as a zero amount rather than as blank.
            If Not Me.UserGetFormattedValue("CardSchedule_TotalDue", result) Then result = String.Format("{0:c}", CardSchedule_TotalDue)
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Label As String
        Get
            Dim result As String = ""
            ' As for the other schedule fields, the label does not depend on whether the schedule
            ' has loaded, so it is available before the background load completes.
            If Not Me.UserGetLabelDsc("CardSchedule_TotalDue", result) Then result = EnsembleViewModel.GetTextString("TotalDue", "Total Due")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardSchedule_TotalDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardSchedule_TotalDue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardSchedule", "DueBy")>
    Public ReadOnly Property CardSchedule_DueBy As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate turns the text into a Date that differs from Date.MinValue, so the DueBy
                ' visibility check shows the field in the designer.
                Return CDate("01-Jan-2000")
            Else
                ' Date.MinValue marks a missing schedule, and DueBy_Visible hides the field in
                ' View mode when it sees this value, so changing the fallback changes visibility.
                Return If(CardSchedule_CardScheduleLK?.DueBy, Date.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Formatted As String
        Get
            Dim result As String = ""
            ' The date is formatted with CurrentUICulture, not the CurrentCulture the currency
            ' strings use, so month names follow the UI language. dd-MMM-yy gives a two-digit day,
            ' abbreviated month name and two-digit year.
            If Not Me.UserGetFormattedValue("CardSchedule_DueBy", result) Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardSchedule_DueBy)
            ' With no schedule loaded, the fallback Date.MinValue is still run through this
            ' pattern and returned as text rather than as an empty string, even though the field
            ' is hidden in View mode.
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Label As String
        Get
            Dim result As String = ""
            ' The lookup key "DueBy" and the caption "Due By" differ only by a space, the caption
            ' serving as the English text passed with the key.
            If Not Me.UserGetLabelDsc("CardSchedule_DueBy", result) Then result = EnsembleViewModel.GetTextString("DueBy", "Due By")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardSchedule_DueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Emptiness here is exact equality with Date.MinValue; any other date,
                        ' including one later on that same day, shows the field.
                        If CardSchedule_DueBy = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes allows 255 characters, the longest text limit among the schedule fields in this file.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Notes", MaxLength:=255)>
    Public ReadOnly Property CardSchedule_Notes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            Else
                ' This is Nothing until a schedule is loaded, which the View-mode check counts as
                ' an empty note and hides.
                Return CardSchedule_CardScheduleLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Notes_Label As String
        Get
            Dim result As String = ""
            ' The lookup key "Notes" has no table prefix, so its default text is shared with any
            ' other field looked up under "Notes".
            If Not Me.UserGetLabelDsc("CardSchedule_Notes", result) Then result = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardSchedule_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardSchedule_Notes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor is a non-nullable Guid, so the getter must choose a fallback value for a missing
    ''' schedule instead of returning Nothing.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Debtor")>
    Public ReadOnly Property CardSchedule_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing or not-yet-loaded schedule yields Guid.Empty here, and the Debtor
                ' visibility rule shows the field in View mode either way.
                Return If(CardSchedule_CardScheduleLK?.Debtor, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Debtor_Label As String
        Get
            Dim result As String = ""
            ' As with the other fields, the label comes from the hook when it returns True and
            ' otherwise from the shared text lookup.
            If Not Me.UserGetLabelDsc("CardSchedule_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardSchedule_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' As with the invoice transaction ID, the debtor is shown in View mode whether
                    ' or not a schedule is loaded.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property CardSchedule_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a single character, matching the MaxLength of 1 on this
                ' field.
                Return "A"
            Else
                ' Nothing is returned while the schedule lookup is absent or still loading, and
                ' reading this value can start that load, like the other schedule getters.
                Return CardSchedule_CardScheduleLK?.Status
            End If
        End Get
    End Property

End Class
