Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Partial Public Class frmPupilApplication
    Inherits frmInputBase

#Region " Enumerations "
    ''' <summary>
    ''' The transaction codes the tuition credit invoice, receipt and allocation are posted with: 11
    ''' for an activity pupil credit, 110 a debtor invoice line, 127 a debtor account and 510 a
    ''' pupil's payslip receipt (as TortenixTuitionCredits posts them).
    ''' </summary>
    Private Enum TransactionType As Short
        Credit = 11
        DLinvoiceLine = 110
        Debtor = 127
        Pupil = 510
    End Enum
#End Region

#Region " Change handlers "

    ''' <summary>
    ''' The rate decides whether the tuition is credit based, which shows the tuition credits group,
    ''' and gives the pupil's session length.
    ''' </summary>
    Private Sub cbxActivityRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not cbxActivityRate.IsItemInList Then Exit Sub

        Dim mTblActivityRate As tblActivityRate
        Using objActivityRate As New ActivityRate(Common.ConnectionKey)
            mTblActivityRate = objActivityRate.GetActivityRate(cbxActivityRate.Value)
        End Using
        Me.m_CreditBased = mTblActivityRate.CreditBased
        gbxTuitionCredits.Visible = mTblActivityRate.CreditBased
        txtPupilDuration.Text = mTblActivityRate.PupilDuration

        Call ValuesChanged()
    End Sub

    ''' <summary>
    ''' The instrument is written onto the application as it is chosen.
    ''' </summary>
    Private Sub cbxResource_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxResource.IsItemInList Then
            m_tblPupilApplication.ResourceGroup = cbxResource.Value
            Me.Modified = True
        End If
    End Sub

    Private Sub optHire_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Private Sub chkHireRemission_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cbxHireRemission.Visible = chkHireRemission.Checked
        txtHireRemission.Visible = chkHireRemission.Checked
        Call ValuesChanged()
    End Sub

    Private Sub cbxHireRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxHireRate.IsItemInList Then Call ValuesChanged()
    End Sub

    Private Sub cbxHireRemission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxHireRemission.IsItemInList Then Call ValuesChanged()
    End Sub

    Private Sub cbxHireSubsidy_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxHireSubsidy.IsItemInList Then Call ValuesChanged()
    End Sub

    Private Sub chkHireSubsidy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cbxHireSubsidy.Visible = chkHireSubsidy.Checked
        txtHireSubsidy.Visible = chkHireSubsidy.Checked
        Call ValuesChanged()
        Me.Modified = True
    End Sub

    Private Sub chkTuitionRemission_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cbxTuitionRemission.Visible = chkTuitionRemission.Checked
        txtTuitionRemission.Visible = chkTuitionRemission.Checked
        Call ValuesChanged()
    End Sub

    Private Sub cbxTuitionRemission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxTuitionRemission.IsItemInList Then Call ValuesChanged()
    End Sub

    Private Sub chkSubsidy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cbxSubsidy.Visible = chkSubsidy.Checked
        Call ValuesChanged()
        Me.Modified = True
    End Sub

    Private Sub cbxSubsidy_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxSubsidy.IsItemInList Then Call ValuesChanged()
    End Sub

    Private Sub txtDuration_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call ValuesChanged()
    End Sub

    ''' <summary>
    ''' The academic year follows the start date. A date that the user moves outside the selected
    ''' provision selects the provision that covers it; a date set from the provision itself
    ''' (m_ProvisionChange) leaves the provision alone.
    ''' </summary>
    Private Sub dtStartDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ReCalculatePending As Boolean = Me.m_ReCalculatePending
        Try
            If Not ReCalculatePending Then Me.m_ReCalculatePending = True

            Dim startYear As Int16 = IIf(CDate(dtStartDate.Value).Month >= mParameterEducation.StartAcademicYearMonth, CDate(dtStartDate.Value).Year, CDate(dtStartDate.Value).Year - 1)
            If Me.m_AcademicYearFromDate <> New Date(startYear, mParameterEducation.StartAcademicYearMonth, 1) Then
                Me.m_AcademicYearFromDate = New Date(startYear, mParameterEducation.StartAcademicYearMonth, 1)
                Me.m_AcademicYearToDate = m_AcademicYearFromDate.AddYears(1).AddDays(-1)
            End If

            If Not m_ProvisionChange AndAlso cbxProvision.SelectedRow IsNot Nothing Then
                If dtStartDate.Value < cbxProvision.SelectedRow.Cells("StartDate").Value OrElse dtStartDate.Value > cbxProvision.SelectedRow.Cells("EndDate").Value Then
                    For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvision.Rows
                        If dtStartDate.Value >= oRow.Cells("StartDate").Value AndAlso dtStartDate.Value <= oRow.Cells("EndDate").Value Then
                            cbxProvision.SelectedRow = oRow
                            Exit For
                        End If
                    Next
                End If
            End If
        Finally
            If Not ReCalculatePending Then Me.m_ReCalculatePending = False
        End Try

        Call ValuesChanged()
    End Sub

    ''' <summary>
    ''' An existing lesson must start within the provision chosen for it.
    ''' </summary>
    Private Sub dtStartDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If optActivityPlan.Value = "E" AndAlso cbxProvision.SelectedRow IsNot Nothing Then
            If dtStartDate.Value < cbxProvision.SelectedRow.Cells("StartDate").Value OrElse dtStartDate.Value > cbxProvision.SelectedRow.Cells("EndDate").Value Then
                ShowErrorMessage(String.Format("The start date must fall within the provision ({0:d} to {1:d})", cbxProvision.SelectedRow.Cells("StartDate").Value, cbxProvision.SelectedRow.Cells("EndDate").Value), "Start Date")
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new lesson plan lists its provisions and, as NewApplication does, takes the latest one that
    ''' has already begun; the start date follows it through cbxProvision_ValueChanged.
    ''' </summary>
    Private Sub cbxActivity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not cbxActivityPlan.IsItemInList Then Exit Sub

        Dim ReCalculatePending As Boolean = Me.m_ReCalculatePending
        Try
            If Not ReCalculatePending Then Me.m_ReCalculatePending = True
            m_ActivityPlanChange = True

            ComboLookup.LookupProvision(cbxProvision, cbxActivityPlan.Value)
            Dim oProvisionRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvision.Rows
                If oProvisionRow Is Nothing OrElse (oProvisionRow.Cells("StartDate").Value < oRow.Cells("StartDate").Value AndAlso oRow.Cells("StartDate").Value < Date.Today) Then
                    oProvisionRow = oRow
                End If
            Next
            If oProvisionRow IsNot Nothing Then
                cbxProvision.SelectedRow = oProvisionRow
            Else
                Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxProvision)
            End If
            m_tblPupilApplication.ActivityPlan = cbxActivityPlan.Value
        Finally
            m_ActivityPlanChange = False
            If Not ReCalculatePending Then Me.m_ReCalculatePending = False
        End Try

        Call ValuesChanged()
    End Sub

    ''' <summary>
    ''' A different school or centre lists its own lesson plans; a saved application keeps its own.
    ''' </summary>
    Private Sub cbxCustomer_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not isNewApplication OrElse Not cbxCustomer.IsItemInList OrElse CType(cbxCustomer.Value, Guid) = m_CurrentCustomerID Then Exit Sub
        m_CurrentCustomerID = cbxCustomer.Value
        m_tblPupilApplication.CustomerContactID = m_CurrentCustomerID
        Call LookupActivityPlans()
    End Sub

    Private Sub cbxProvisionType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxProvisionType.IsItemInList AndAlso cbxCustomer.IsItemInList Then Call LookupActivityPlans()
    End Sub

    ''' <summary>
    ''' Lists the plans for the customer, module or provision type in the academic year, as
    ''' NewApplication does; choosing a plan raises cbxActivity_ValueChanged.
    ''' </summary>
    Private Sub LookupActivityPlans()
        If Me.isCourseApplication Then
            ComboLookup.LookupActivityPlan(cbxActivityPlan, cbxCustomer.Value, Guid.Empty, cbxModule.Value, m_AcademicYearFromDate, m_AcademicYearToDate, Guid.Empty)
        Else
            ComboLookup.LookupActivityPlanWithoutSchoolBilled(cbxActivityPlan, cbxCustomer.Value, Guid.Empty, m_AcademicYearFromDate, m_AcademicYearToDate, cbxProvisionType.Value)
        End If
        If cbxActivityPlan.Rows.Count = 0 Then
            Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxActivityPlan)
            Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxProvision)
        End If
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' "E" uses a listed lesson plan, "N" a plan made with btnNewActivityPlan; a plan held from the
    ''' other choice is dropped so the charges are not worked out on it.
    ''' </summary>
    Private Sub optActivityPlan_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_tblActivityPlan = Nothing
        If optActivityPlan.Value = "N" Then
            tcActivityPlan.Tabs("NewActivityPlan").Selected = True
            m_ActivityPlanID = Guid.Empty
        Else
            tcActivityPlan.Tabs("ExistingActivityPlan").Selected = True
            If cbxActivityPlan.Value IsNot Nothing Then m_ActivityPlanID = cbxActivityPlan.Value
        End If
        Call ValuesChanged()
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Cheque clears the cheque number each time it is chosen. On Account hides the paid amount and
    ''' resets it to zero.
    ''' </summary>
    Private Sub optPaymentType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(Me.optPaymentType.Value, PaymentType)
            Case PaymentType.Cash
                Me.txtChequeNo.Visible = False
                Me.lblTotalPaid.Visible = True
                Me.txtTotalPaid.Visible = True
            Case PaymentType.Cheque
                Me.txtChequeNo.Visible = True
                Me.txtChequeNo.Text = ""
                Me.lblTotalPaid.Visible = True
                Me.txtTotalPaid.Visible = True
            Case PaymentType.OnAccount
                Me.txtChequeNo.Visible = False
                Me.lblTotalPaid.Visible = False
                Me.txtTotalPaid.Visible = False
                Me.txtTotalPaid.Text = Format(0, "Currency")
        End Select

        Me.m_PaymentTypeChanged = True
        Me.Modified = True
    End Sub

#End Region

#Region " Validation "

    ''' <summary>
    ''' A new application needs a pupil, a payer, a lesson and a charge, and a ticked remission or
    ''' subsidy needs its choice. A cheque needs its number, and a paid amount is taken exactly when
    ''' the payment is not On Account.
    ''' </summary>
    Private Function ValidEntry() As Boolean
        If isNewApplication Then
            If m_tblPupilApplication.PupilID = Guid.Empty Then
                ShowErrorMessage("You must specify a Pupil in order to continue", "Pupil Details")
                Return False
            End If
            If m_tblPupilApplication.Debtor = Guid.Empty Then
                ShowErrorMessage("You must specify a Payer in order to continue", "Payer Details")
                Return False
            End If
            If (optActivityPlan.Value = "E" AndAlso cbxActivityPlan.Value Is Nothing) OrElse (optActivityPlan.Value = "N" AndAlso m_tblActivityPlan Is Nothing) Then
                ShowErrorMessage("You must select the Lesson for the Tuition", "Verify Entry")
                Return False
            End If
            If cbxActivityRate.Value Is Nothing Then
                ShowErrorMessage("You must select the charge for the Tuition", "Verify Entry")
                Return False
            End If
            If chkSubsidy.Checked AndAlso cbxSubsidy.Value Is Nothing Then
                ShowErrorMessage("You have ticked the tuition subsidy box and must therefore select the subsidy", "Verify Entry")
                Return False
            End If
            If chkTuitionRemission.Checked AndAlso cbxTuitionRemission.Value Is Nothing Then
                ShowErrorMessage("You have ticked the tuition remission box and must therefore select the Remission", "Verify Entry")
                Return False
            End If
        End If

        If CInt(optPaymentType.Value) = PaymentType.Cheque AndAlso txtChequeNo.Text = "" Then
            ShowErrorMessage("You must specify a Cheque No in order to continue", "Payer Details")
            Return False
        End If
        If CInt(optPaymentType.Value) <> PaymentType.OnAccount AndAlso Val(Mid(txtTotalPaid.Text, 2)) = 0 Then
            ShowErrorMessage("You have selected a payment type other than OnAccount but not entered a Paid Amount", "Verify Details")
            Return False
        End If
        If CInt(optPaymentType.Value) = PaymentType.OnAccount AndAlso Val(Mid(txtTotalPaid.Text, 2)) <> 0 Then
            ShowErrorMessage("You have selected a payment type of OnAccount but also entered a Paid Amount", "Verify Details")
            Return False
        End If

        Return True
    End Function

#End Region

End Class
