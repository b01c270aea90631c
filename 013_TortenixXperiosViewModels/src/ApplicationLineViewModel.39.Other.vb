Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Partial Public Class ApplicationLineViewModel
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.RemissionAmt))>
    Public ReadOnly Property TransferedFrom_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' A missing record gives 0. The View-mode rule then hides the remission amount as if
            ' none were recorded.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.RemissionAmt, 0)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionAmt_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(TransferedFrom_RemissionAmt), res) = False Then
                res = String.Format("{0:c}", TransferedFrom_RemissionAmt)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionAmt_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_RemissionAmt), res) = False Then
                res = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionAmt_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_RemissionAmt))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If TransferedFrom_RemissionAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.SubsidyAmt))>
    Public ReadOnly Property TransferedFrom_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' A missing record gives 0, which the formatted text shows as a zero currency amount,
            ' for example "£0.00" under en-GB.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.SubsidyAmt, 0)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyAmt_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(TransferedFrom_SubsidyAmt), res) = False Then
                ' The currency format depends on the current culture at the time of each read, so
                ' changing culture changes the text without any change to the amount.
                res = String.Format("{0:c}", TransferedFrom_SubsidyAmt)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyAmt_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_SubsidyAmt), res) = False Then
                res = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return res
        End Get
    End Property

End Class
