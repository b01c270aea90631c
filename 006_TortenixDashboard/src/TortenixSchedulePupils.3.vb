' Handles editing and navigation events on the tuition grid of the pupil schedule control. Cell
' edits are vetoed when no provision is selected, when the assessment is unknown or when the
' duration is empty. The active row turns red when its provision's latest billing period shows
' debt and the education parameter asks for highlighting. The detail band is shown or hidden as
' provision rows expand or collapse. The handlers share SelectedProvision, m_listAssessment and
' m_tblParameterEducation.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

Partial Public Class TortenixSchedulePupils
    Inherits System.Windows.Forms.UserControl

#Region "Form Editing"

    Private Sub dgTuition_BeforeCellUpdate(sender As Object, e As BeforeCellUpdateEventArgs) Handles dgTuition.BeforeCellUpdate
        ' With no selected provision, every cell edit is cancelled.
        If SelectedProvision Is Nothing Then
            e.Cancel = True
            Return
        End If
        Select Case e.Cell.Column.Key
            Case "Assessment"
                ' test that assessment is valid
                Dim found As Boolean = False
                ' The new value may be a Guid matched against the assessment ID, or a String
                ' matched against AssessmentCode; if nothing in m_listAssessment matches,
                ' including when the list is empty, the edit is cancelled.
                For Each assess In m_listAssessment
                    If TypeOf e.NewValue Is Guid Then
                        Dim ID = CType(e.NewValue, System.Guid?)
                        If ID = assess.ID Then found = True
                    End If
                    If TypeOf e.NewValue Is String Then
                        If e.NewValue.ToString = assess.AssessmentCode Then found = True
                    End If
                Next
                If found = False Then
                    e.Cancel = True
                End If
            Case "Duration"
                If e.NewValue.ToString = "" Then
                    e.Cancel = True
                End If
            ' StartTime edits pass without any check.
            Case "StartTime"


        End Select
    End Sub


    Private Sub dgTuition_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgTuition.AfterRowActivate
        ' When nothing is selected, the active row is added to the selection so that the selection
        ' follows activation.
        If dgTuition.Selected.Rows.Count = 0 Then
            dgTuition.Selected.Rows.Add(dgTuition.ActiveRow)
        End If
        Dim cty = TryCast(dgTuition.ActiveRow.ListObject, tblPupilProvision)
        ' Rows whose object is not a tblPupilProvision clear any red highlight and stop here.
        If cty Is Nothing Then
            dgTuition.DisplayLayout.Override.ActiveRowAppearance.ResetForeColor()
            Return
        End If
        Dim tuition = cty.tblPupilTuitionDetail.tblPupilTuition
        ' Only the billing period with the latest FromDate for this provision decides the debt
        ' highlight. Billing periods carry no provision, so those starting within the pupil
        ' provision's dates are this provision's.
        Dim billing = (From tblPupilBillingPeriods In tuition.tblPupilBillingPeriods Where tblPupilBillingPeriods.FromDate >= cty.FromDate AndAlso tblPupilBillingPeriods.FromDate <= cty.ToDate Order By tblPupilBillingPeriods.FromDate Descending Select tblPupilBillingPeriods).FirstOrDefault
        If billing IsNot Nothing Then
            ' Example: for a provision running from 1 Sep to 31 Aug with periods starting 1 Sep
            ' and 1 Jan, the 1 Jan period is used; a positive DebtorBalance gives red only when
            ' the parameter is on.
            If billing.DebtorBalance > 0 AndAlso m_tblParameterEducation.HighlightPupilsWithDebtOnSchedule Then
                dgTuition.DisplayLayout.Override.ActiveRowAppearance.ForeColor = StyleManager.ForeColourRed()
            Else
                dgTuition.DisplayLayout.Override.ActiveRowAppearance.ResetForeColor()
            End If
        Else
            dgTuition.DisplayLayout.Override.ActiveRowAppearance.ResetForeColor()
        End If


    End Sub

    Private Sub dgTuition_AfterRowCollapsed(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles dgTuition.AfterRowCollapsed
        Select Case e.Row.Band.Key
            Case "tblPupilTuition"
            Case "FK_tblPupilTuition_tblProvisionPupils"
                ' Hidden is set on the whole band, so collapsing any one such row hides the detail
                ' rows under every row.
                dgTuition.DisplayLayout.Bands("FK_tblPupilTuitionDetail_tblPupilProvision").Hidden = True
        End Select

    End Sub

    Private Sub dgTuition_AfterRowExpanded(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles dgTuition.AfterRowExpanded
        Select Case e.Row.Band.Key
            Case "tblPupilTuition"
            Case "FK_tblPupilTuition_tblProvisionPupils"
                ' Expanding any such row shows the detail band for all rows again.
                dgTuition.DisplayLayout.Bands("FK_tblPupilTuitionDetail_tblPupilProvision").Hidden = False
        End Select

    End Sub
#End Region
End Class
