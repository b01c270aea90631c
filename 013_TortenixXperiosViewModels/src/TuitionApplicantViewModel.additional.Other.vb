' Lines of another version moved out of TuitionApplicantViewModel.additional.vb (out of the build, see the vbproj)
Imports System

Imports System.ComponentModel

Imports System.Threading

Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel

  <VSEditor("tblTuitionApplicant", "RemissionAmt")>
  Public ReadOnly Property TransferedFrom_RemissionAmt As Decimal
    Get
      ' The design-mode sample is 1 rather than 0, so the amount counts as non-zero and stays
      ' visible in the designer.
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      ' Decimal cannot hold Nothing, so VB returns 0 here. A missing source record and a stored
      ' zero look the same to the visibility rule and the currency text, which shows the zero
      ' amount.
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.RemissionAmt
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_RemissionAmt_Formatted As String
    Get
      Dim lvFormatted As String = ""
      ' A value formatted by user code is returned as it stands. The default format is used only
      ' when UserGetFormattedValue returns False.
      If Not UserGetFormattedValue("TransferedFrom_RemissionAmt", lvFormatted) Then
        ' The "c" format uses the current culture's currency symbol, grouping and decimal places.
        ' For example, 1234.5 shows as "$1,234.50" under en-US and "£1,234.50" under en-GB.
        lvFormatted = String.Format("{0:c}", Me.TransferedFrom_RemissionAmt)
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_RemissionAmt_Label As String
    Get
      Dim lvLabel As String = ""
      ' The label key passed to user code carries the TransferedFrom_ prefix, while the language
      ' lookup uses the bare column name.
      If Not UserGetLabelDsc("TransferedFrom_RemissionAmt", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_RemissionAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_RemissionAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only ViewMode 0 hides a zero amount. In every other view mode the field shows even at
          ' 0.
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_RemissionAmt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "SubsidyAmt")>
  Public ReadOnly Property TransferedFrom_SubsidyAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      ' With no source record this gives 0, not null, so the Notspecified rule hides it in
      ' ViewMode 0 just as it hides a real zero.
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.SubsidyAmt
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SubsidyAmt_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_SubsidyAmt", lvFormatted) Then
        ' With no source record the amount is 0, so this shows a zero currency value such as
        ' "$0.00" under en-US, not an empty string.
        lvFormatted = String.Format("{0:c}", Me.TransferedFrom_SubsidyAmt)
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SubsidyAmt_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_SubsidyAmt", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SubsidyAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_SubsidyAmt = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "SiblingDiscountType", MaxLength:=1)>
  Public ReadOnly Property TransferedFrom_SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.SiblingDiscountType
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscountType_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_SiblingDiscountType", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscountType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            ' This is true for both Nothing and "", so a missing source record hides the field in
            ' ViewMode 0.
            If Me.TransferedFrom_SiblingDiscountType = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "SiblingDiscountValue")>
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      ' Single cannot hold Nothing either, so a missing source record reads as 0.
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.SiblingDiscountValue
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_SiblingDiscountValue", lvFormatted) Then
        ' The Single is shown as a plain number with no currency symbol or fixed decimals. For
        ' example, 12.5 shows as "12.5" and 10 shows as "10".
        lvFormatted = String.Format("{0}", Me.TransferedFrom_SiblingDiscountValue)
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_SiblingDiscountValue", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            ' This is an exact comparison with 0 on a Single, so any non-zero value, however
            ' small, keeps the field visible.
            If Me.TransferedFrom_SiblingDiscountValue = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "SiblingDiscount")>
  Public ReadOnly Property TransferedFrom_SiblingDiscount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.SiblingDiscount
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscount_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_SiblingDiscount", lvFormatted) Then
        lvFormatted = String.Format("{0:c}", Me.TransferedFrom_SiblingDiscount)
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscount_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_SiblingDiscount", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_SiblingDiscount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_SiblingDiscount = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "MultiDiscountType", MaxLength:=1)>
  Public ReadOnly Property TransferedFrom_MultiDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.MultiDiscountType
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscountType_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_MultiDiscountType", lvFormatted) Then
        ' A Nothing type gives "" without touching the value.
        If Me.TransferedFrom_MultiDiscountType Is Nothing Then
          lvFormatted = ""
        Else
          Dim lvType As String = Me.TransferedFrom_MultiDiscountType
          lvFormatted = ""
        End If
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscountType_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_MultiDiscountType", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscountType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_MultiDiscountType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_MultiDiscountType = "" Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
  Public ReadOnly Property TransferedFrom_MultiDiscountValue As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.MultiDiscountValue
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscountValue_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_MultiDiscountValue", lvFormatted) Then
        ' The Single is shown as a plain number. For example, 7.25 shows as "7.25", and a missing
        ' source record shows as "0".
        lvFormatted = String.Format("{0}", Me.TransferedFrom_MultiDiscountValue)
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscountValue_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_MultiDiscountValue", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscountValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_MultiDiscountValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            ' This is an exact comparison with 0 on a Single, so any non-zero value keeps the
            ' field visible.
            If Me.TransferedFrom_MultiDiscountValue = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "MultiDiscount")>
  Public ReadOnly Property TransferedFrom_MultiDiscount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.MultiDiscount
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscount_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_MultiDiscount", lvFormatted) Then
        lvFormatted = String.Format("{0:c}", Me.TransferedFrom_MultiDiscount)
      End If
      Return lvFormatted
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscount_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_MultiDiscount", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_MultiDiscount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_MultiDiscount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_MultiDiscount = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTuitionApplicant", "LedgerCode")>
  Public ReadOnly Property TransferedFrom_LedgerCode As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.LedgerCode
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_LedgerCode_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_LedgerCode", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return lvLabel
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = 0 Then
            ' HasValue is false both for a missing source record and for a null LedgerCode. The
            ' designer's Guid.Empty sample counts as a value and is shown.
            If Not Me.TransferedFrom_LedgerCode.HasValue Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
