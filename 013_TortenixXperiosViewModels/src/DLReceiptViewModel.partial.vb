' Gives the receipt view model Boolean visibility flags for the debtor's monthly and termly
' installment-option columns, each derived from UserCodeCheckVisibility called with that column's
' name.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel.DataAnnotations

Partial Public Class DLReceiptViewModel


#Region "LK Columns"

#Region "Debtor"






   Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
     Get
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         ' Auto counts as visible, the same as Force, so only Never or a value outside the three
         ' listed cases hides the column.
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property
   Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
     Get
       ' This uses the same mapping as the monthly flag but passes its own column name, so the two
       ' flags can differ.
       Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
         Case TortenixCoreEnums.CheckVisibilityEnum.Never
           Return False
         Case TortenixCoreEnums.CheckVisibilityEnum.Force
           Return True
         Case TortenixCoreEnums.CheckVisibilityEnum.Auto
           Return True
         Case Else
           Return False
       End Select
     End Get
   End Property










#End Region

#End Region

 End Class
