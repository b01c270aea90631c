' Exposes the goods and VAT amounts of the applicant record reached through
' TransferedFrom_TuitionApplicantLK as read-only values, each with formatted, label and visibility
' companions. Each companion first lets a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) decide and only falls back to a default when the hook declines. The
' visibility rules read the amount properties and ViewMode, which this partial class shares with
' its other parts.
Imports System

Imports System.ComponentModel

Imports System.Threading


Imports Tortenix.Xperios.Core

'/ Class: TuitionApplicantViewModel
Partial Public Class TuitionApplicantViewModel














































  <VSEditor("tblTuitionApplicant", "GoodsValue")>
  Public ReadOnly Property TransferedFrom_GoodsValue As Decimal
    Get
      ' Design mode returns 1 before touching the link, so in ViewMode 0 the designer still shows
      ' the field instead of hiding a zero.
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      ' Returning Nothing from a Decimal property yields 0, so a missing link looks the same as a
      ' stored zero amount.
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.GoodsValue
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_GoodsValue_Formatted As String
    Get
      Dim lvFormatted As String = ""
      ' The amount is formatted from the property, so design mode shows the sample 1 as a currency
      ' value.
      If Not UserGetFormattedValue("TransferedFrom_GoodsValue", lvFormatted) Then
        ' The "c" format uses the current culture's currency, e.g. 1234.5 under en-US becomes
        ' "$1,234.50".
        lvFormatted = String.Format("{0:c}", Me.TransferedFrom_GoodsValue)
      End If
      Return lvFormatted
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_GoodsValue_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_GoodsValue", lvLabel) Then
        lvLabel = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      End If
      Return lvLabel
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_GoodsValue_Visible As Boolean
    Get
      ' An explicit Hide or Show from user code wins, and any value outside the three known ones
      ' hides the field.
      Select Case UserCodeCheckVisibility("TransferedFrom_GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only ViewMode 0 hides zero amounts: GoodsValue 0 gives False there but True in
          ' ViewMode 1.
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_GoodsValue = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTuitionApplicant", "VATValue")>
  Public ReadOnly Property TransferedFrom_VATValue As Decimal
    Get
      ' Same design-mode sample and missing-link rules as the goods amount.
      If Bootstrapper.IsDesignMode Then Return 1
      Dim lvSafeLink = Me.TransferedFrom_TuitionApplicantLK
      If lvSafeLink Is Nothing Then Return Nothing
      Return lvSafeLink.VATValue
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_VATValue_Formatted As String
    Get
      Dim lvFormatted As String = ""
      If Not UserGetFormattedValue("TransferedFrom_VATValue", lvFormatted) Then
        ' With no source record this formats 0, so the field shows a zero currency amount.
        lvFormatted = String.Format("{0:c}", Me.TransferedFrom_VATValue)
      End If
      Return lvFormatted
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_VATValue_Label As String
    Get
      Dim lvLabel As String = ""
      If Not UserGetLabelDsc("TransferedFrom_VATValue", lvLabel) Then
        ' The fallback text is "VATValue" with no space, unlike the other labels. Whatever is
        ' passed here appears when no translation exists.
        lvLabel = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
      End If
      Return lvLabel
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' As for the goods amount, ViewMode 0 also hides a VAT value of 0 when there is no
          ' source record.
          If Me.ViewMode = 0 Then
            If Me.TransferedFrom_VATValue = 0 Then Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property










End Class
