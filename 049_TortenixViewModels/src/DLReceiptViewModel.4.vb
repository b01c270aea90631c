' Surfaces the fields of the card transaction linked to a receipt as read-only bindable
' properties, grouped per field as a value, a label and a visibility flag, plus a
' currency-formatted string for the refunded amount. Every value getter reads through
' CardTransaction_CardTransactionLK, returning a fixed placeholder instead while
' Bootstrapper.isDesignMode is set. Labels come from the UserGetLabelDsc hook when it answers
' True, otherwise from EnsembleViewModel.GetTextString. Visibility lets UserCodeCheckVisibility
' force the answer; when unforced, View mode hides fields whose value is empty, zero or Nothing,
' and any other mode shows them. GetItem records the requested ID before delegating the load to
' the base class, and a shared factory builds a design-time instance.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLReceiptViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Follows the same visibility pattern as every _Visible property in this file: a forced result
  ''' from the user-code hook wins outright, while an unforced result depends on ViewMode and on the
  ''' field's current value.
  ''' </summary>
  Public ReadOnly Property CardTransaction_CardTransRef_Visible() As Boolean
    Get
      ' The hook is asked afresh on every read and nothing is cached, so a change to ViewMode or
      ' to the field value shows up the next time a binding reads this property.
      Select Case UserCodeCheckVisibility("CardTransaction_CardTransRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          ' Only View mode hides empty fields; any other ViewMode shows the field whatever its
          ' value.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB's = operator treats a Nothing string as equal to "", so the field is hidden in
            ' View mode both when the text is empty and when the value is Nothing.
            If CardTransaction_CardTransRef = "" Then Return False
            Return True
          Else
            Return True
          End If
        ' Any CheckVisibilityEnum value other than the three handled ones hides the field rather
        ' than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' VSEditor carries the table, column and maximum length as editor metadata; each value property
  ''' below is tagged the same way with its own column.
  ''' </summary>
  <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)> _
  Public ReadOnly Property CardTransaction_AuthorisationCode() As String
    Get
      ' Design mode short-circuits the lookup and returns a fixed placeholder that names the
      ' field, so a designer has visible text to lay out.
      If Bootstrapper.isDesignMode Then
        Return "(AuthorisationCode Value)"
      Else
        ' The null-conditional ?. returns Nothing instead of throwing when no card transaction is
        ' linked, and the matching _Visible property then treats that Nothing as empty.
        Return CardTransaction_CardTransactionLK?.AuthorisationCode
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_AuthorisationCode_Label() As String
    Get
      Dim out As String = ""
      ' The user hook gets first say on the label text; only a False result falls through to the
      ' text lookup, so a True result returns out exactly as the hook left it.
      If Me.UserGetLabelDsc("CardTransaction_AuthorisationCode", out) = False Then
        out = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_AuthorisationCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' With no linked card transaction the value is Nothing, which = "" counts as empty, so
            ' each string field whose getter is in this file stays hidden in View mode until a
            ' transaction is linked, unless the hook forces it visible.
            If CardTransaction_AuthorisationCode = "" Then Return False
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
  ''' The same value, label and visibility trio repeats for SecurityKey and each following column;
  ''' only the key strings, the default text, the placeholder and the maximum length differ.
  ''' </summary>
  <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)> _
  Public ReadOnly Property CardTransaction_SecurityKey() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SecurityKey Value)"
      Else
        Return CardTransaction_CardTransactionLK?.SecurityKey
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_SecurityKey_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_SecurityKey", out) = False Then
        out = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_SecurityKey_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_SecurityKey = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)> _
  Public ReadOnly Property CardTransaction_CustomerRef() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CustomerRef Value)"
      Else
        Return CardTransaction_CardTransactionLK?.CustomerRef
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_CustomerRef_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_CustomerRef", out) = False Then
        out = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_CustomerRef_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_CustomerRef = "" Then Return False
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
  ''' MaxLength 4 here, like 5 for Expires and 1 for Status, is editor metadata only; the getter
  ''' neither trims nor checks the length of what the linked record holds.
  ''' </summary>
  <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)> _
  Public ReadOnly Property CardTransaction_Last4Digits() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Last4Digits Value)"
      Else
        Return CardTransaction_CardTransactionLK?.Last4Digits
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_Last4Digits_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_Last4Digits", out) = False Then
        out = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_Last4Digits_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_Last4Digits = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)> _
  Public ReadOnly Property CardTransaction_CardType() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardType Value)"
      Else
        Return CardTransaction_CardTransactionLK?.CardType
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_CardType_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_CardType", out) = False Then
        out = EnsembleViewModel.GetTextString("CardType", "Card Type")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_CardType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_CardType = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)> _
  Public ReadOnly Property CardTransaction_Expires() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Expires Value)"
      Else
        Return CardTransaction_CardTransactionLK?.Expires
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_Expires_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_Expires", out) = False Then
        out = EnsembleViewModel.GetTextString("Expires", "Expires")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_Expires_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_Expires = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblCardTransaction", "Status", MaxLength:=1)> _
  Public ReadOnly Property CardTransaction_Status() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Status Value)"
      Else
        Return CardTransaction_CardTransactionLK?.Status
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_Status_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_Status", out) = False Then
        out = EnsembleViewModel.GetTextString("Status", "Status")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_Status_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_Status = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)> _
  Public ReadOnly Property CardTransaction_StatusDetail() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(StatusDetail Value)"
      Else
        Return CardTransaction_CardTransactionLK?.StatusDetail
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_StatusDetail_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_StatusDetail", out) = False Then
        out = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_StatusDetail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction_StatusDetail = "" Then Return False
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
  ''' TransType and TransNo are Integer, so their design-mode placeholder is 1 rather than text, and
  ''' their visibility test compares against 0 instead of an empty string.
  ''' </summary>
  <VSEditor("tblCardTransaction", "TransType")> _
  Public ReadOnly Property CardTransaction_TransType() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return CardTransaction_CardTransactionLK?.TransType
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_TransType_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_TransType", out) = False Then
        out = EnsembleViewModel.GetTextString("TransType", "Trans Type")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_TransType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_TransType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero counts as empty here: a TransType of 0 hides the field in View mode, while 3
            ' shows it.
            If CardTransaction_TransType = 0 Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblCardTransaction", "TransNo")> _
  Public ReadOnly Property CardTransaction_TransNo() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return CardTransaction_CardTransactionLK?.TransNo
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_TransNo_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_TransNo", out) = False Then
        out = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_TransNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with TransType, a TransNo of 0 is treated as having no number and hides the field
            ' in View mode, while any nonzero number, even a negative one, shows it.
            If CardTransaction_TransNo = 0 Then Return False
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
  ''' The value is a Nullable(Of Guid), so a missing lookup and a missing parent reference both come
  ''' back as Nothing through the ?. operator.
  ''' </summary>
  <VSEditor("tblCardTransaction", "ParentCardTransaction")> _
  Public ReadOnly Property CardTransaction_ParentCardTransaction() As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return CardTransaction_CardTransactionLK?.ParentCardTransaction
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_ParentCardTransaction_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_ParentCardTransaction", out) = False Then
        out = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Emptiness is tested with Is Nothing rather than against "" or 0, so whenever a
            ' parent Guid is present the field stays visible in View mode.
            If CardTransaction_ParentCardTransaction Is Nothing Then Return False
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
  ''' RefundedValue is the only field here with a _Formatted companion alongside the raw Decimal.
  ''' </summary>
  <VSEditor("tblCardTransaction", "RefundedValue")> _
  Public ReadOnly Property CardTransaction_RefundedValue() As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return CardTransaction_CardTransactionLK?.RefundedValue
      End If

    End Get
  End Property
  Public ReadOnly Property CardTransaction_RefundedValue_Formatted() As String
    Get
      Dim out As String = ""
      ' The formatting hook can supply its own text first; only when it returns False is the value
      ' formatted with the standard currency specifier.
      If Me.UserGetFormattedValue("CardTransaction_RefundedValue", out) = False Then
        ' {0:c} follows the current culture, so 12.5 renders as £12.50 under en-GB and $12.50
        ' under en-US, each with that culture's usual two decimals.
        out = String.Format("{0:c}", CardTransaction_RefundedValue)
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_RefundedValue_Label() As String
    Get
      Dim out As String = ""
      If Me.UserGetLabelDsc("CardTransaction_RefundedValue", out) = False Then
        out = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
      End If
      Return out
    End Get
  End Property
  Public ReadOnly Property CardTransaction_RefundedValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UnForced
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A refunded value of exactly 0 hides the field in View mode, so a receipt with
            ' nothing refunded shows no refund field, while 0.01 already shows it.
            If CardTransaction_RefundedValue = 0 Then Return False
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
  ''' Overrides the base GetItem so callers can pass the item's Guid; it stores that ID on the
  ''' instance and then awaits the base overload, which receives only the dependants mask.
  ''' </summary>
  Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' ID must be assigned before the base call, because the base overload is not given the
    ' identifier and the requested Guid has to be in place on Me.ID when it runs.
    Me.ID = ID
    ' The ServerReplyContext produced by the base load is passed back to the caller unchanged.
    Return Await MyBase.GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Each read of this property builds a brand-new instance, so separate design-time bindings never
  ''' share state with each other.
  ''' </summary>
  Public Shared ReadOnly Property DLReceiptViewModel_DesignMode As DLReceiptViewModel
    Get
      ' A fresh, empty DLReceiptViewModelCollection is created per call, so the instance belongs
      ' to no existing collection.
      Dim out = New DLReceiptViewModel(New DLReceiptViewModelCollection(), True, Nothing, Nothing)
      Dim m As New Models.DLReceiptModel
      ' Attaching a new, empty DLReceiptModel gives the instance an item model to bind against;
      ' while Bootstrapper.isDesignMode is set, the field getters above return their placeholders
      ' rather than reading the lookup.
      out.ItemModelBase = m
      Return out
    End Get
  End Property
End Class
