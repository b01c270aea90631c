' Supplies the label text and visibility for the deposit amount of the hire it was transferred
' from, as two read-only properties for the view. Both first ask a user-level hook keyed by the
' same name, "TransferedFrom_DepositAmt". They fall back to built-in defaults only when that hook
' gives no answer.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading

Partial Public Class HireViewModel

#Region "  Indexes  "

#Region "  DepositAmt  "

    Public ReadOnly Property TransferedFrom_DepositAmt_Label As String
        Get
            Dim value As String = ""
            ' The hook returns False when no custom label applies. Only then is the text taken
            ' from the language lookup keyed "DepositAmt".
            If Not Me.UserGetLabelDsc("TransferedFrom_DepositAmt", value) Then
                value = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DepositAmt_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                ' Under default rules, the field is hidden only in Select mode when the amount is
                ' exactly 0. For example, 0 hides it and 25 shows it. Insert and every other view
                ' mode show it whatever the amount.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            If Me.TransferedFrom_DepositAmt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True


                    End Select
                ' Any other value returned by the visibility hook hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "  FirstName  "





#End Region

#Region "  LastName  "





#End Region

#Region "  BlockAllCommunication  "





#End Region

#Region "  Individual  "





#End Region

#Region "  DebtorFirstName  "





#End Region

#Region "  DebtorLastName  "





#End Region

#Region "  DebtorContactName  "





#End Region

#Region "  DebtorBlockAllCommunication  "





#End Region

#Region "  ResourceGroupDsc  "





#End Region

#Region "  ServiceTypeDsc  "





#End Region

#Region "  ServiceTypeCategory  "





#End Region

#Region "  ProgressedTo  "





#End Region

#Region "  ProgressedFrom  "





#End Region

#Region "  ProgressedNotification  "







#End Region

#Region "  TuitionStatus  "






#End Region


#End Region



End Class
