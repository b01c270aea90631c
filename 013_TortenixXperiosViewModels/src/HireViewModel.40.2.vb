' Exposes the deposit amount of the hire this one was progressed from, with its display text,
' label and visibility, plus a visibility flag for the progressed-from delivery VAT value. Each of
' these first asks a user-code hook and uses built-in rules only when the hook declines.
Imports Tortenix.Core
Imports Tortenix.Core.Classes
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Managers
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.Helpers
Imports Tortenix.Core.Models
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.Helper


Partial Public Class HireViewModel

#Region "ProgressedFrom"

    Public ReadOnly Property ProgressedFrom_DeliveryVATValue_Visible As Boolean
        Get
            ' The user hook decides first: Hide and Show are final, while Auto hides the field
            ' only in View mode when the value is zero, so a zero amount still shows in other
            ' modes.
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ProgressedFrom_DeliveryVATValue = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns a value other than the three handled cases, and
            ' then the field is hidden.
            Return False
        End Get
    End Property


    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property ProgressedFrom_DepositAmt As Decimal
        Get
            ' In design mode a fixed 1 is returned, so the Auto visibility rule keeps the field
            ' shown.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            ' When there is no progressed-from hire the amount is 0, which under Auto in View mode
            ' hides the field.
            Return If(ProgressedFrom_HireLK?.DepositAmt, 0D)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Formatted As String
        Get
            Dim _retVal As String = ""
            ' The hook fills _retVal by reference and returns True when it supplies the text.
            ' Otherwise the amount is formatted as currency in the current culture, so 1 becomes
            ' $1.00 under en-US.
            If UserGetFormattedValue("ProgressedFrom_DepositAmt", _retVal) = False Then
                _retVal = String.Format("{0:c}", ProgressedFrom_DepositAmt)
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Label As String
        Get
            Dim _retVal As String = ""
            ' The fallback looks up the DepositAmt language key, with Deposit Amt as the default
            ' text.
            If UserGetLabelDsc("ProgressedFrom_DepositAmt", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Visible As Boolean
        Get
            ' Uses the same rule as the delivery VAT flag, tested against the deposit amount.
            Select Case UserCodeCheckVisibility("ProgressedFrom_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ProgressedFrom_DepositAmt = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property























#End Region ' "ProgressedFrom"

End Class
