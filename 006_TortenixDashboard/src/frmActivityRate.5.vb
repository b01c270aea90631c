Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmActivityRate
    Inherits frmRecordCardBase

    Public Function UpdateProvisionCharges(ActivityRate As Integer, percentageCompleted As [Delegate]) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A tab change on either control refreshes the same charge filter, whichever tab becomes
    ''' active.
    ''' </summary>
    Private Sub tabCharges_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles tabCharges.ActiveTabChanged
        refreshActivityRateChargeFilter()
    End Sub

    Private Sub tabRates_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles tabRates.ActiveTabChanged
        refreshActivityRateChargeFilter()
    End Sub


    Private Sub chkTuitionCredit_CheckedChanged(sender As Object, e As EventArgs) Handles chkTuitionCredit.CheckedChanged
        If chkTuitionCredit.Checked Then
            optChargeType.Value = "H"
            optChargeType.Enabled = False
        Else
            optChargeType.Enabled = True
        End If
    End Sub

    Private Sub chkSuppressAllDiscounts_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuppressAllDiscounts.CheckedChanged
        ' Each box is ticked before it is disabled, so a locked control always shows its discount
        ' as switched off.
        If chkSuppressAllDiscounts.Checked Then
            optMultiDiscount.Value = "N"
            optMultiDiscount.Enabled = False
            chkNoPayerRemission.Checked = True
            chkNoPayerRemission.Enabled = False
            chkNoEnrolmentFee.Checked = True
            chkNoEnrolmentFee.Enabled = False
            ' Ticking this also raises chkNoMultiDiscount_CheckedChanged, which sets
            ' optMultiDiscount to "N" and disables it again.
            chkNoMultiDiscount.Checked = True
            chkNoMultiDiscount.Enabled = False
            chkNoSiblingDiscount.Checked = True
            chkNoSiblingDiscount.Enabled = False
            chkNoActivityRemission.Checked = True
            chkNoActivityRemission.Enabled = False
        Else
            optMultiDiscount.Enabled = True
            chkNoPayerRemission.Enabled = True
            chkNoEnrolmentFee.Enabled = True
            chkNoMultiDiscount.Enabled = True
            chkNoSiblingDiscount.Enabled = True
            chkNoActivityRemission.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Locks only the multi-activity option, the same way suppress-all does.
    ''' </summary>
    Private Sub chkNoMultiDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoMultiDiscount.CheckedChanged
        If chkNoMultiDiscount.Checked Then
            optMultiDiscount.Value = "N"
            optMultiDiscount.Enabled = False
        Else
            optMultiDiscount.Enabled = True
        End If
    End Sub

End Class
