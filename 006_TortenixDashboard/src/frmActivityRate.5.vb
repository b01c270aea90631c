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
    ''' The banding option (standard or progressive) only applies to a banded charge, so it shows
    ''' only when a band type other than none is chosen.
    ''' </summary>
    Private Sub RefreshBandTypeVisibility()
        gbxBandingOption.Visible = Not rdoBTNone.Checked
    End Sub

    ''' <summary>
    ''' Shows only the charges of the active rate tab (DD or non-DD) and the active funding tab.
    ''' </summary>
    Private Sub refreshActivityRateChargeFilter()
        If dgActivityRateCharge.DisplayLayout.Bands(0).Columns.Count = 0 Then Exit Sub
        With dgActivityRateCharge.DisplayLayout.Bands(0)
            .ColumnFilters("DDRate").FilterConditions.Clear()
            .ColumnFilters("DDRate").FilterConditions.Add(FilterComparisionOperator.Equals, DDRateFilter)
            .ColumnFilters("Funding").FilterConditions.Clear()
            .ColumnFilters("Funding").FilterConditions.Add(FilterComparisionOperator.Equals, FundingFilter)
        End With
        dgActivityRateCharge.DisplayLayout.RefreshFilters()
    End Sub

    ''' <summary>
    ''' One charges tab per funding source, captioned with its description (FundingFilter finds the
    ''' funding by that caption). Returns False when there is no funding source to charge for or the
    ''' sources can't be read.
    ''' </summary>
    Private Function DefineFundingTabs() As Boolean
        Try
            Dim FundingRecords As List(Of DataObject.dtoFundingLookup)
            Using FC As New Funding(CoreV4.Common.ConnectionKey)
                FundingRecords = FC.FundingLookup(False)
            End Using
            If FundingRecords.Count = 0 Then
                ShowErrorMessage("Please set up a funding source before entering charges", "Charge")
                Return False
            End If

            tabCharges.Tabs.Clear()
            For Each rcd As DataObject.dtoFundingLookup In FundingRecords
                tabCharges.Tabs.Add(rcd.ID.Value.ToString, rcd.FundingDsc)
            Next
            tabCharges.ActiveTab = tabCharges.Tabs(0)
            refreshActivityRateChargeFilter()
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Charge")
            Return False
        End Try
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

    ''' <summary>
    ''' Only a new charge offers the charge-for option. Teacher charges have a separate group duration;
    ''' pupil charges use one duration for pupil and group, as Populate shows them.
    ''' </summary>
    Private Sub optChargeFor_ValueChanged(sender As Object, e As EventArgs) Handles optChargeFor.ValueChanged
        Select Case CStr(optChargeFor.Value)
            Case "T"
                Me.txtPupilGroupDuration.Visible = True
                Me.lblPupilGroupDuration.Visible = True
                lblPupilDuration.Text = "Duration Per Pupil"
            Case "P"
                Me.txtPupilGroupDuration.Visible = False
                Me.lblPupilGroupDuration.Visible = False
                lblPupilDuration.Text = "Duration Per Pupil/Group"
        End Select
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Only the editor of the chosen discount type ("P" percentage, "V" value) can be filled; "N" has none.
    ''' </summary>
    Private Sub optMultiDiscount_ValueChanged(sender As Object, e As EventArgs) Handles optMultiDiscount.ValueChanged
        txtMultiDiscPercentage.Enabled = (CStr(optMultiDiscount.Value) = "P")
        txtMultiDiscValue.Enabled = (CStr(optMultiDiscount.Value) = "V")
        Me.Modified = True
    End Sub

    Private Sub dgActivityRateCharge_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        Me.Modified = True
    End Sub

    Private Sub dgActivityRateCharge_AfterRowsDeleted(sender As Object, e As EventArgs) Handles dgActivityRateCharge.AfterRowsDeleted
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' A value the grid can't take is reported in the card's own message, in place of the grid's.
    ''' </summary>
    Private Sub dgActivityRateCharge_Error(sender As Object, e As Infragistics.Win.UltraWinGrid.ErrorEventArgs) Handles dgActivityRateCharge.Error
        e.Cancel = True
        ShowErrorMessage(e.ErrorText, "Charge")
    End Sub

    ''' <summary>
    ''' A right-click activates the charge under the pointer, so the popup's commands act on it.
    ''' </summary>
    Private Sub dgActivityRateCharge_MouseClick(sender As Object, e As MouseEventArgs) Handles dgActivityRateCharge.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim element As Infragistics.Win.UIElement = dgActivityRateCharge.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
            If element IsNot Nothing Then
                Dim row As UltraGridRow = DirectCast(element.GetContext(GetType(UltraGridRow)), UltraGridRow)
                If row IsNot Nothing Then row.Activate()
                ShowPopupMenu("ActivityRateCharge_PopupMenuActivityRateCharge")
            End If
        End If
    End Sub

End Class
