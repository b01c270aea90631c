' Exposes, for a card schedule line, read-only display fields copied from two linked
' card-transaction lookup objects, CardTransaction2_CardTransactionLK and
' CardTransaction3_CardTransactionLK. Most columns come as a group: a value getter, a label, a
' visibility flag, and for money and date columns a formatted string. Each value getter returns a
' fixed placeholder in design mode; otherwise it reads the lookup through ?. and falls back to the
' type's default. The label, formatted and visibility getters first ask a user hook keyed by the
' prefixed property name, and use built-in defaults only when the hook declines. Nothing is
' cached, so every get reflects whatever the lookup holds at that moment.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports System.Threading

Partial Public Class CardScheduleLineViewModel
  Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region " Model Properties "

#Region "CardTransaction2_ParentCardTransaction"

  ''' <summary>
  ''' Decides whether the parent-transaction field from the second lookup is shown. It follows the
  ''' same three-way rule as every _Visible property here. An explicit hook answer wins. Under
  ''' UseDefault, View mode hides the field when it has no value, and every other view mode shows
  ''' it.
  ''' </summary>
  Public ReadOnly Property CardTransaction2_ParentCardTransaction_Visible As Boolean
    Get
      ' The hook gets the prefixed property name, so the CardTransaction2 and CardTransaction3
      ' copies of one column can be shown or hidden separately.
      Select Case UserCodeCheckVisibility("CardTransaction2_ParentCardTransaction")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' The emptiness test is made only in View mode. In any other mode the field stays
          ' visible even when empty, so a value can still be seen or entered.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not CardTransaction2_ParentCardTransaction.HasValue Then Return False
            Return True
          End If
          Return True
        ' Any enum value other than the three handled above hides the field, so a new visibility
        ' value added to the enum defaults to hidden here.
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction2_ParentCardTransaction

#Region "CardTransaction2_RefundedValue"

  ''' <summary>
  ''' Reads RefundedValue from the second lookup. The attribute ties the property to the
  ''' tblCardTransaction column of that name.
  ''' </summary>
  <VSEditor("tblCardTransaction", "RefundedValue")>
  Public ReadOnly Property CardTransaction2_RefundedValue As Decimal
    Get
      ' In design mode the lookup is never touched, and a fixed sample of 1 is returned so a
      ' designer has something to render.
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        ' When the lookup is Nothing, ?. yields Nothing and If turns it into 0D. A missing lookup
        ' and a genuine zero refund therefore read the same.
        Return If(CardTransaction2_CardTransactionLK?.RefundedValue, 0D)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction2_RefundedValue_Formatted As String
    Get
      Dim result As String = ""
      ' The user hook may supply its own text. Only when it returns False is the value formatted
      ' with "c", which String.Format applies using the current thread culture. For example, 12.5
      ' becomes "$12.50" under en-US.
      If Not UserGetFormattedValue("CardTransaction2_RefundedValue", result) Then result = String.Format("{0:c}", CardTransaction2_RefundedValue)
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction2_RefundedValue_Label As String
    Get
      Dim result As String = ""
      ' The text lookup is keyed by the bare column name "RefundedValue", not the prefixed name.
      ' Both lookups' refund fields therefore share one text entry, while the hook can still tell
      ' them apart.
      If Not UserGetLabelDsc("CardTransaction2_RefundedValue", result) Then result = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction2_RefundedValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction2_RefundedValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Because a missing lookup also reads as 0D, View mode hides the refund both when
            ' nothing was refunded and when the lookup is absent.
            If CardTransaction2_RefundedValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction2_RefundedValue

#Region "CardTransaction3_CardTransactionLK"

  Public ReadOnly Property CardTransaction3_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Has no fallback, so this returns Nothing whenever the third lookup is absent. This group
        ' has no label or visibility companion.
        Return CardTransaction3_CardTransactionLK?.DisplayName
      End If
    End Get
  End Property

#End Region 'CardTransaction3_CardTransactionLK

#Region "CardTransaction3_Debtor"

  <VSEditor("tblCardTransaction", "Debtor")>
  Public ReadOnly Property CardTransaction3_Debtor As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' A missing lookup gives Guid.Empty rather than Nothing, so callers cannot tell an absent
        ' lookup from a stored empty key.
        Return If(CardTransaction3_CardTransactionLK?.Debtor, Guid.Empty)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Debtor_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Unlike most fields, Debtor does no emptiness check under UseDefault. It is shown in
          ' every view mode, even when the lookup is missing and the value is the fallback.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_Debtor

#Region "CardTransaction3_TransDate"

  <VSEditor("tblCardTransaction", "TransDate")>
  Public ReadOnly Property CardTransaction3_TransDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        ' CDate parses this literal with the current culture's rules, giving the fixed sample date
        ' used only in design mode.
        Return CDate("01-Jan-2000")
      Else
        ' Date.MinValue stands in for "no lookup". The visibility check below depends on this
        ' exact value.
        Return If(CardTransaction3_CardTransactionLK?.TransDate, Date.MinValue)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransDate_Formatted As String
    Get
      Dim result As String = ""
      ' Unlike the currency fields, this passes CurrentUICulture explicitly, so the month
      ' abbreviation follows the UI language. The pattern gives a two-digit day, abbreviated month
      ' and two-digit year. A missing lookup formats Date.MinValue rather than producing an empty
      ' string.
      If Not UserGetFormattedValue("CardTransaction3_TransDate", result) Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction3_TransDate)
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_TransDate", result) Then result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing against Date.MinValue hides the date in View mode exactly when the lookup
            ' was missing, since that is the fallback chosen in the getter.
            If CardTransaction3_TransDate = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_TransDate

#Region "CardTransaction3_TransValue"

  <VSEditor("tblCardTransaction", "TransValue")>
  Public ReadOnly Property CardTransaction3_TransValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        ' Same fallback as the refund getters: an absent lookup reads as 0D.
        Return If(CardTransaction3_CardTransactionLK?.TransValue, 0D)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransValue_Formatted As String
    Get
      Dim result As String = ""
      ' Formatted with the current culture's currency pattern, like the refund fields, and only
      ' when the hook declines.
      If Not UserGetFormattedValue("CardTransaction3_TransValue", result) Then result = String.Format("{0:c}", CardTransaction3_TransValue)
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransValue_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_TransValue", result) Then result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a zero transaction value is hidden, whether it came from the record or
            ' from a missing lookup.
            If CardTransaction3_TransValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_TransValue

#Region "CardTransaction3_InvoiceTransID"

  <VSEditor("tblCardTransaction", "InvoiceTransID")>
  Public ReadOnly Property CardTransaction3_InvoiceTransID As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' As with Debtor, an absent lookup yields Guid.Empty, so this getter never returns
        ' Nothing.
        Return If(CardTransaction3_CardTransactionLK?.InvoiceTransID, Guid.Empty)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_InvoiceTransID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_InvoiceTransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' InvoiceTransID is always shown under UseDefault. Both branches return True, so
          ' ViewMode makes no difference here.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_InvoiceTransID

#Region "CardTransaction3_CardTransRef"

  <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
  Public ReadOnly Property CardTransaction3_CardTransRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardTransRef Value)"
      Else
        ' Returns Nothing, not "", when the third lookup is absent.
        Return CardTransaction3_CardTransactionLK?.CardTransRef
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_CardTransRef_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_CardTransRef", result) Then result = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_CardTransRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_CardTransRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, = treats a Nothing string as equal to "". A missing lookup and an
            ' empty reference are therefore both hidden in View mode.
            If CardTransaction3_CardTransRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_CardTransRef

#Region "CardTransaction3_AuthorisationCode"

  <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
  Public ReadOnly Property CardTransaction3_AuthorisationCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AuthorisationCode Value)"
      Else
        ' Like the other string columns, this passes a missing lookup through as Nothing.
        Return CardTransaction3_CardTransactionLK?.AuthorisationCode
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_AuthorisationCode_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_AuthorisationCode", result) Then result = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_AuthorisationCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_AuthorisationCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The same Nothing-or-empty test as CardTransRef applies to the authorisation code in
            ' View mode.
            If CardTransaction3_AuthorisationCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_AuthorisationCode

#Region "CardTransaction3_SecurityKey"

  <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
  Public ReadOnly Property CardTransaction3_SecurityKey As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SecurityKey Value)"
      Else
        ' Returns the raw column value from the lookup. No formatting or masking is applied here.
        Return CardTransaction3_CardTransactionLK?.SecurityKey
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_SecurityKey_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_SecurityKey", result) Then result = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_SecurityKey_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_SecurityKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when the value is Nothing or empty, following the same rule as
            ' the other string columns.
            If CardTransaction3_SecurityKey = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_SecurityKey

#Region "CardTransaction3_CustomerRef"

  <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
  Public ReadOnly Property CardTransaction3_CustomerRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CustomerRef Value)"
      Else
        ' A missing lookup gives Nothing, which the visibility check below treats as empty.
        Return CardTransaction3_CardTransactionLK?.CustomerRef
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_CustomerRef_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_CustomerRef", result) Then result = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_CustomerRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_CustomerRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The same View-mode emptiness rule applies to the customer reference.
            If CardTransaction3_CustomerRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_CustomerRef

#Region "CardTransaction3_Last4Digits"

  ''' <summary>
  ''' The attribute records a maximum length of 4 for this column. The design-mode placeholder
  ''' returned below is longer than that.
  ''' </summary>
  <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
  Public ReadOnly Property CardTransaction3_Last4Digits As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Last4Digits Value)"
      Else
        Return CardTransaction3_CardTransactionLK?.Last4Digits
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Last4Digits_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_Last4Digits", result) Then result = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Last4Digits_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when empty or when the lookup is missing.
            If CardTransaction3_Last4Digits = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_Last4Digits

#Region "CardTransaction3_CardType"

  <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
  Public ReadOnly Property CardTransaction3_CardType As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardType Value)"
      Else
        ' A missing lookup passes through as Nothing.
        Return CardTransaction3_CardTransactionLK?.CardType
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_CardType_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_CardType", result) Then result = EnsembleViewModel.GetTextString("CardType", "Card Type")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_CardType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The same Nothing-or-empty test hides the card type in View mode.
            If CardTransaction3_CardType = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_CardType

#Region "CardTransaction3_Expires"

  ''' <summary>
  ''' The attribute records a maximum length of 5. The value is returned as stored, with no parsing.
  ''' </summary>
  <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
  Public ReadOnly Property CardTransaction3_Expires As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Expires Value)"
      Else
        Return CardTransaction3_CardTransactionLK?.Expires
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Expires_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_Expires", result) Then result = EnsembleViewModel.GetTextString("Expires", "Expires")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Expires_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when no value is present.
            If CardTransaction3_Expires = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_Expires

#Region "CardTransaction3_Status"

  ''' <summary>
  ''' The attribute records a maximum length of 1. The value is shown as stored, with no mapping to
  ''' a description.
  ''' </summary>
  <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
  Public ReadOnly Property CardTransaction3_Status As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Status Value)"
      Else
        Return CardTransaction3_CardTransactionLK?.Status
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Status_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_Status", result) Then result = EnsembleViewModel.GetTextString("Status", "Status")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty status hides the field in View mode. Any non-empty value shows it.
            If CardTransaction3_Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_Status

#Region "CardTransaction3_StatusDetail"

  ''' <summary>
  ''' StatusDetail allows up to 250 characters according to its attribute.
  ''' </summary>
  <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
  Public ReadOnly Property CardTransaction3_StatusDetail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(StatusDetail Value)"
      Else
        Return CardTransaction3_CardTransactionLK?.StatusDetail
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_StatusDetail_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_StatusDetail", result) Then result = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_StatusDetail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_StatusDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The same View-mode emptiness rule applies to the status detail.
            If CardTransaction3_StatusDetail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_StatusDetail

#Region "CardTransaction3_TransType"

  <VSEditor("tblCardTransaction", "TransType")>
  Public ReadOnly Property CardTransaction3_TransType As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' A missing lookup reads as 0, so a stored TransType of 0 cannot be told apart from an
        ' absent lookup.
        Return If(CardTransaction3_CardTransactionLK?.TransType, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransType_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_TransType", result) Then result = EnsembleViewModel.GetTextString("TransType", "Trans Type")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_TransType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero hides the field in View mode, covering both a zero value and a missing lookup.
            If CardTransaction3_TransType = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_TransType

#Region "CardTransaction3_TransNo"

  <VSEditor("tblCardTransaction", "TransNo")>
  Public ReadOnly Property CardTransaction3_TransNo As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' TransNo uses the same 0 fallback as TransType.
        Return If(CardTransaction3_CardTransactionLK?.TransNo, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransNo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_TransNo", result) Then result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a TransNo of 0 is hidden.
            If CardTransaction3_TransNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_TransNo

#Region "CardTransaction3_ParentCardTransaction"

  <VSEditor("tblCardTransaction", "ParentCardTransaction")>
  Public ReadOnly Property CardTransaction3_ParentCardTransaction As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-mode sample is a parsed Guid wrapped in a nullable, so HasValue is True at
        ' design time and the field shows.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The getter keeps the nullable type. A missing lookup and a record with no parent both
        ' give Nothing, rather than collapsing to a default Guid.
        Return CardTransaction3_CardTransactionLK?.ParentCardTransaction
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_ParentCardTransaction_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("CardTransaction3_ParentCardTransaction", result) Then result = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_ParentCardTransaction_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction3_ParentCardTransaction")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' HasValue is False both when the lookup is missing and when the record has no parent,
            ' so either case hides the field in View mode.
            If Not CardTransaction3_ParentCardTransaction.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'CardTransaction3_ParentCardTransaction

#Region "CardTransaction3_RefundedValue"

  ''' <summary>
  ''' This group supplies only the value and formatted getters. No label or visibility property for
  ''' it appears here.
  ''' </summary>
  <VSEditor("tblCardTransaction", "RefundedValue")>
  Public ReadOnly Property CardTransaction3_RefundedValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        ' The 0D fallback matches the CardTransaction2 refund getter, so both lookups report a
        ' missing record as a zero refund.
        Return If(CardTransaction3_CardTransactionLK?.RefundedValue, 0D)
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransaction3_RefundedValue_Formatted As String
    Get
      Dim result As String = ""
      ' Formatted exactly like CardTransaction2_RefundedValue_Formatted, but the hook receives the
      ' CardTransaction3 name, so each can be overridden separately.
      If Not UserGetFormattedValue("CardTransaction3_RefundedValue", result) Then result = String.Format("{0:c}", CardTransaction3_RefundedValue)
      Return result
    End Get
  End Property

#End Region 'CardTransaction3_RefundedValue

#End Region 'Model Properties

End Class
