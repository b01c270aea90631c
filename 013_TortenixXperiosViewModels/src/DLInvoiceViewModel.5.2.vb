' Exposes two read-only flags saying whether the debtor monthly and termly installment option
' fields are visible, each turning the enum result of UserCodeCheckVisibility for a fixed field
' key into a Boolean.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "Inherited"
















    ''' <summary>
    ''' Recomputed on every read: English and UserCode give True, while Hide gives False.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                ' Any other enum value falls through here and hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as the monthly flag; only the key string passed in differs.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property




































#End Region

End Class
