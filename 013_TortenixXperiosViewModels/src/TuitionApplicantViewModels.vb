' Exposes the VAT rate and fee of the linked applicant record as read-only view-model fields. Each
' field has four properties: a raw value, a display string, a caption and a visibility flag. The
' raw value comes from TransferedFrom_TuitionApplicantLK, and the other three properties derive
' from it. User hooks get the first say on formatting, labels and visibility, and built-in
' defaults apply only when a hook declines.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel

#Region "Business Fields"

#Region "Transfered From Fields"

#Region "VATCode"




#End Region

#Region "VATRate"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "VATRate")>
    Public ReadOnly Property TransferedFrom_VATRate() As Single
        Get
            ' In design mode the property returns 1 so that designers show a nonzero sample that
            ' stays visible.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' When there is no linked record the rate reads as 0, so a missing link and a zero
                ' rate look the same downstream.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.VATRate)

            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Formatted() As String
        Get
            Dim sResult As String = ""
            ' The hook fills sResult and returns True to take over formatting; only on False does
            ' the plain "{0}" format apply.
            If Not UserGetFormattedValue("TransferedFrom_VATRate", sResult) Then
                sResult = String.Format("{0}", Me.TransferedFrom_VATRate)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_VATRate", sResult) Then
                ' The label is looked up by key, with the second argument used when no translation
                ' exists.
                sResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Visible() As Boolean
        Get
            ' Only an explicit Hide or Show from the hook settles visibility; any other result
            ' falls through to the default rule below.
            Select Case UserCodeCheckVisibility("TransferedFrom_VATRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' For example, in View mode with no linked record the rate is 0, so the
                        ' field is hidden. In any other view mode it stays visible even at 0.
                        If Me.TransferedFrom_VATRate = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Fee"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Fee")>
    Public ReadOnly Property TransferedFrom_Fee() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The fallback is the Decimal 0 here, matching the Decimal return type.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.Fee)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Fee_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Fee", sResult) Then
                ' The "c" specifier formats the value as currency for the current culture, so the
                ' symbol and decimal places depend on the thread's culture.
                sResult = String.Format("{0:c}", Me.TransferedFrom_Fee)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Fee_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Fee", sResult) Then
                sResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Fee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Fee")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' This follows the same rule as the VAT rate, so a zero or missing fee
                        ' hides the field only in View mode.
                        If Me.TransferedFrom_Fee = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Bursary1"






#End Region

#Region "Bursary1Amt"







#End Region

#Region "Bursary2"






#End Region

#Region "Bursary2Amt"







#End Region

#Region "Remission"






#End Region

#Region "RemissionAmt"







#End Region

#Region "Subsidy"






#End Region

#Region "SubsidyAmt"







#End Region

#Region "DiscountDsc"






#End Region

#Region "Discount"







#End Region

#Region "SiblingDiscountType"






#End Region

#Region "SiblingDiscountValue"






#End Region

#Region "SiblingDiscount"







#End Region

#End Region

#End Region

End Class
