' Declares a nested TermInfo data holder that groups one installment's number, fee, session count,
' amount and date, plus a settable term name, for the pupil activity view model.
Imports System.ComponentModel
Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

    Public Class TermInfo
        Public Sub New(InstallmentNo As Integer, Fee As Decimal, NoOfSessions As Integer, InstallmentAmount As Decimal, InstallmentDate As Date)
            Me.Fee = Fee
            Me.NoOfSessions = NoOfSessions
            Me.InstallmentAmount = InstallmentAmount
            Me.InstallmentDate = InstallmentDate
            Me.InstallmentNo = InstallmentNo
        End Sub

        Public Property Fee As Decimal
        Public Property NoOfSessions As Integer
        Public Property InstallmentAmount As Decimal
        Public Property InstallmentDate As Date
        Public Property InstallmentNo As Integer
        ''' <summary>
        ''' The constructor does not set TermName, so it stays Nothing until assigned separately.
        ''' </summary>
        Public Property TermName As String
    End Class

#Region "Terms Info"
#End Region

#Region "Contact Ledger"
#End Region


End Class
