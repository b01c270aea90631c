' Exposes read-only bindable values for the applicant's debtor: a display name from the linked
' debtor lookup, and visibility flags for the monthly and termly installment options, each from a
' per-field visibility check.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


    Public ReadOnly Property Debtor_DisplayName As String
        Get
            ' Design mode returns fixed placeholders so a bound view can render without a debtor
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Null-conditional access yields Nothing when no debtor is linked, instead of
                ' throwing.
                Return Debtor_DebtorLK?.DisplayName
            End If
        End Get
    End Property








































    ''' <summary>
    ''' Disallow hides the field, while Demand and Allow both show it; any other result falls
    ''' through to the final Return False, so unlisted values keep the option hidden.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Uses the same mapping as the monthly option but checks its own field key, so the two
    ''' installment options are shown or hidden independently.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disallow : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Demand : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Allow : Return True
            End Select
            Return False
        End Get
    End Property




































End Class
