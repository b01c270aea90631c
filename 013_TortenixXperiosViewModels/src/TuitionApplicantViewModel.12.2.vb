' Exposes goods and VAT values read from the record this tuition applicant progressed from, each
' with formatted-text, label and visibility companions for binding. Both value properties read
' ProgressedFrom_TuitionApplicantLK on every get. Each companion first asks a user hook
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and uses its built-in default
' only when the hook gives no decision. The visibility getters read the value property, so in View
' mode a zero or missing value hides the field.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class TuitionApplicantViewModel

#Region "EVENTS"


#End Region

#Region "Computed Fields"

#Region "ProgressedFrom_RemissionAmt"





#End Region

#Region "ProgressedFrom_Subsidy"




#End Region

#Region "ProgressedFrom_SubsidyAmt"





#End Region

#Region "ProgressedFrom_DiscountDsc"




#End Region

#Region "ProgressedFrom_Discount"





#End Region

#Region "ProgressedFrom_SiblingDiscountType"




#End Region

#Region "ProgressedFrom_SiblingDiscountValue"





#End Region

#Region "ProgressedFrom_SiblingDiscount"





#End Region

#Region "ProgressedFrom_MultiDiscountType"





#End Region

#Region "ProgressedFrom_MultiDiscountValue"





#End Region

#Region "ProgressedFrom_MultiDiscount"





#End Region

#Region "ProgressedFrom_GoodsValue"

    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property ProgressedFrom_GoodsValue As Decimal
        Get
            ' In design mode the property returns 1 without touching the lookup, so designers get
            ' a non-zero sample and the Visible companion treats the field as shown.
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                ' Nothing in a Decimal property becomes 0D, so a missing progressed-from record
                ' reads as zero rather than null.
                Return Nothing
            Else
                Return nLK.GoodsValue
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Formatted As String
        Get
            Dim fF = ""
            ' When the hook returns False, the value is formatted as currency using the current
            ' culture's settings.
            If UserGetFormattedValue("ProgressedFrom_GoodsValue", fF) = False Then
                fF = String.Format("{0:c}", ProgressedFrom_GoodsValue)
            End If

            Return fF
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_GoodsValue", fF) = False Then
                ' The language string keyed "GoodsValue" is the fallback label, with "Goods Value"
                ' as its default text.
                fF = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return fF
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GoodsValue_Visible As Boolean
        Get
            ' Hide and Show from user code take precedence over every built-in rule; any other
            ' result falls through to the view-mode check.
            Select Case UserCodeCheckVisibility("ProgressedFrom_GoodsValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Only View mode hides a zero value. A value of 0, including 0 from a
                            ' missing record, returns False in View mode but True in any other
                            ' mode.
                            If ProgressedFrom_GoodsValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property

#End Region

#Region "ProgressedFrom_VATValue"

    <VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property ProgressedFrom_VATValue As Decimal
        Get
            ' The same design-mode sample value of 1 applies here as in ProgressedFrom_GoodsValue.
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                ' A missing progressed-from record yields 0D, as for the goods value.
                Return Nothing
            Else
                Return nLK.VATValue
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_VATValue", fF) = False Then
                ' The "{0:c}" format takes its currency symbol and decimals from the current
                ' culture unless the hook supplies text.
                fF = String.Format("{0:c}", ProgressedFrom_VATValue)
            End If

            Return fF
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_VATValue", fF) = False Then
                ' The label falls back to the language string keyed "VATValue" with that same key
                ' as its default text.
                fF = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return fF
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_VATValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' With no user-code decision in View mode, a VAT value of 0, including
                            ' 0 from a missing record, hides the field.
                            If ProgressedFrom_VATValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property

#End Region

#Region "ProgressedFrom_LedgerCode"




#End Region

#Region "ProgressedFrom_Narrative"




#End Region

#Region "ProgressedFrom_FinishDate"





#End Region

#Region "ProgressedFrom_LeaveRequestNotificationDate"




#End Region

#End Region

End Class
