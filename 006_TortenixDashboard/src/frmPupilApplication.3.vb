' Fills the pupil application form from m_tblPupilApplication, then wires the change handlers that
' keep it up to date as the user edits. For a new application it copies the current combo choices
' into the record and clears the names and addresses. For an existing one it loads the pupil,
' payer, receipt and invoice, fills the lookup combos, locks most inputs and shows the stored
' amounts with a recomputed net total. DisplayApplication holds DoRecalculation False while it
' fills controls, attaches handlers once through AddHandlers, clears Modified and ends with
' ValuesChanged. The course and module handlers share m_ReCalculatePending so that only the
' outermost one clears it.
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinListView
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.dtoCourseModuleLookup
Imports Tortenix.DataObject.Models
Partial Public Class frmPupilApplication
    Inherits frmInputBase


    Private Sub DisplayApplication()
        ' A new application has only the on-screen rate choice, so the rate comes from the combo;
        ' an existing one uses its stored rate. The CType to Guid below expects the value to be a
        ' Guid.
        Dim mActivityRateValue As Object = If(Me.isNewApplication, cbxActivityRate.Value, m_tblPupilApplication.TuitionActivityRate)
        ' With no rate (Nothing or Guid.Empty) the duration shows 0 and m_CreditBased is not
        ' touched, so it keeps whatever it held before.
        If mActivityRateValue IsNot Nothing AndAlso CType(mActivityRateValue, Guid) <> Guid.Empty Then
            Dim mTblActivityRate As tblActivityRate

            'Load the duration of pupil session
            Using objActivityRate = New ActivityRate(Common.ConnectionKey)
                ' The returned rate is dereferenced directly below, so any non-empty rate key is
                ' expected to match a stored rate.
                mTblActivityRate = objActivityRate.GetActivityRate(mActivityRateValue)
            End Using
            ' Read again at the credit-based step further down, where it decides whether a credit
            ' charge is added to the tuition total.
            Me.m_CreditBased = mTblActivityRate.CreditBased

            txtPupilDuration.Text = mTblActivityRate.PupilDuration
        Else
            txtPupilDuration.Text = 0
        End If

        ' Stays False while controls are filled and is set back to True only at the end, after
        ' AddHandlers has run.
        DoRecalculation = False

        ' Resets these controls to their editable defaults; the existing-application branch below
        ' locks most of them again.
        txtTotalPaid.ReadOnly = False
        optPaymentType.Enabled = True
        txtChequeNo.ReadOnly = False
        txtPayerName.Visible = True
        txtPayerAddress.Visible = True
        txtTuitionCost.Visible = True
        chkTuitionRemission.Visible = True
        txtTuitionRemission.Visible = False
        cbxTuitionRemission.Visible = False
        txtTotalTuitionCost.Visible = True
        lblTuitionTotal.Visible = True
        chkReceiptRequired.Visible = True
        chkSubsidy.Checked = False
        cbxSubsidy.Visible = False


        If Me.isNewApplication Then
            With m_tblPupilApplication
                .TuitionActivityRate = Me.cbxActivityRate.Value
                .ActivityPlan = Me.cbxActivityPlan.Value
                .CustomerContactID = Me.cbxCustomer.Value
                .ResourceGroup = Me.cbxResource.Value
                .CustomerContactID = Me.cbxCustomer.Value
            End With

            txtPupilName.Text = ""
            txtPupilAddress.Text = ""
            txtPayerName.Text = ""
            txtPayerAddress.Text = ""
            ' A new application takes its receipt default from the finance parameters rather than
            ' from the record.
            chkReceiptRequired.Checked = mParameterFinance.PrintApplicationInvoice
        Else
            'Show Travel information parameter setting

            Me.TortenixCoachRoute1.Display(m_tblPupilApplication.CoachRoute, m_tblPupilApplication.CoachRouteStop)

            ' Worked case: with StartAcademicYearMonth 9, a start date in March of year Y gives
            ' StartYear Y-1 (3 < 9), so the range runs from 1 September of Y-1 to 31 August of Y;
            ' a start in October of Y gives StartYear Y.
            Dim StartYear As Short


            'Determine Start of Academic year
            StartYear = IIf(m_tblPupilApplication.StartDate.Month >= mParameterEducation.StartAcademicYearMonth, _
                            m_tblPupilApplication.StartDate.Year, m_tblPupilApplication.StartDate.Year - 1)

            ' These bounds limit the activity plan lookups below and in cbxModule_ValueChanged. In
            ' this file they are set only for existing applications.
            Me.m_AcademicYearFromDate = New Date(StartYear, mParameterEducation.StartAcademicYearMonth, 1)
            ' The year ends on the last day of the month before the start month, one year after
            ' the start date.
            Me.m_AcademicYearToDate = Me.m_AcademicYearFromDate.AddYears(1).AddDays(-1)

            ' An existing application cannot change its receipt option, plan option, payer or
            ' pupil.
            chkReceiptRequired.Enabled = False
            optActivityPlan.Visible = False
            btnFindPayer.Enabled = False
            btnFindPupil.Enabled = False
            Me.btnNewActivityPlan.Visible = False

            ' The address is shown one field per line, joined with vbNewLine. A missing pupil
            ' leaves the box empty.
            Dim objPupil As tblPupil
            Using objStudent As Pupil = New Pupil(Common.ConnectionKey)
                objPupil = objStudent.GetPupilWithContact(m_tblPupilApplication.PupilID)
            End Using
            If objPupil IsNot Nothing Then
                txtPupilAddress.Text = objPupil.tblContact.AddressLine1 & vbNewLine & _
                    objPupil.tblContact.AddressLine2 & vbNewLine & _
                    objPupil.tblContact.Town & vbNewLine & _
                    objPupil.tblContact.County & vbNewLine & _
                    objPupil.tblContact.PostCode
            Else
                txtPupilAddress.Text = ""
            End If
            If objPupil Is Nothing Then txtPupilAddress.Text = ""

            'Load the payer details
            Dim objDebtor As tblDebtor
            ' The payer name is built as "Title FirstName LastName" with single spaces, and the
            ' address is built in the same line-per-field layout as the pupil's.
            Using objPayer As Debtor = New Debtor(Common.ConnectionKey)
                objDebtor = objPayer.GetDebtorWithContact(m_tblPupilApplication.Debtor)
            End Using
            If objDebtor IsNot Nothing Then
                txtPayerName.Text = objDebtor.tblContactByDebtor.Title & " " & _
                                    objDebtor.tblContactByDebtor.FirstName & " " & _
                                    objDebtor.tblContactByDebtor.LastName
                txtPayerAddress.Text = objDebtor.tblContactByDebtor.AddressLine1 & vbNewLine & _
                                       objDebtor.tblContactByDebtor.AddressLine2 & vbNewLine & _
                                       objDebtor.tblContactByDebtor.Town & vbNewLine & _
                                       objDebtor.tblContactByDebtor.County & vbNewLine & _
                                       objDebtor.tblContactByDebtor.PostCode
            Else
                txtPayerName.Text = ""
                txtPayerAddress.Text = ""
            End If
            If objDebtor Is Nothing Then
                txtPayerName.Text = ""
                txtPayerAddress.Text = ""
            End If

            'Check if there is a receipt
            Dim objSlipLine As tblPayslipLine
            ' A non-zero ReceiptNo means a receipt was recorded. The payslip is found by ReceiptID
            ' and its line by ReceiptLineNo; ?. gives Nothing if the payslip is missing. If the
            ' line is found, the paid and cheque fields are locked. If not, the in-memory record's
            ' receipt numbers are reset to 0, so from then on it is treated as having no receipt.
            If m_tblPupilApplication.ReceiptNo <> 0 Then
                optPaymentType.Enabled = False
                'Load the receipt
                Using objPayslip As Payslip = New Payslip(Common.ConnectionKey)
                    objSlipLine = objPayslip.GetPayslip(m_tblPupilApplication.ReceiptID)?.tblPayslipLines.FirstOrDefault(Function(l) l.TransLineNo = m_tblPupilApplication.ReceiptLineNo)
                End Using
                If objSlipLine IsNot Nothing Then
                    txtTotalPaid.ReadOnly = True
                    txtChequeNo.ReadOnly = True
                Else
                    m_tblPupilApplication.ReceiptNo = 0
                    m_tblPupilApplication.ReceiptLineNo = 0
                End If
            End If
            Dim objInvoice As tblDLInvoice
            ' The invoice returned for a non-null InvoiceID is used without a null check to select
            ' its invoice set.
            If m_tblPupilApplication.InvoiceID IsNot Nothing Then
                'Load the invoice information
                Using objInvoiceLocal As DLInvoice = New DLInvoice(Common.ConnectionKey)
                    objInvoice = objInvoiceLocal.GetDLInvoice(m_tblPupilApplication.InvoiceID)
                End Using
                cbxInvoiceSet.Value = objInvoice.InvoiceSetId
            End If

            'Load the customer type
            If Me.m_tblPupilApplication.CustomerType = "S" Then
                ComboLookup.LookupSchool(Me.cbxCustomer)
            Else
                ComboLookup.LookupCentre(Me.cbxCustomer)
            End If


            ' Both lookups use cbxCustomer.Value as it stands here, before the stored customer is
            ' assigned below. A course application filters plans by module; any other application
            ' filters by provision type.
            If isCourseApplication Then
                ComboLookup.LookupActivityPlan(cbxActivityPlan, cbxCustomer.Value, Guid.Empty, cbxModule.Value, Me.m_AcademicYearFromDate, Me.m_AcademicYearToDate, Guid.Empty)
            Else
                ComboLookup.LookupActivityPlanWithoutSchoolBilled(cbxActivityPlan, _
                                                                 cbxCustomer.Value, _
                                                                 Guid.Empty, _
                                                                 Me.m_AcademicYearFromDate, Me.m_AcademicYearToDate, cbxProvisionType.Value)
            End If


            ' The stored selections are assigned after their lists have been loaded above.
            cbxCustomer.Value = m_tblPupilApplication.CustomerContactID
            cbxActivityPlan.Value = m_tblPupilApplication.ActivityPlan
            cbxActivityRate.Value = m_tblPupilApplication.TuitionActivityRate

            cbxAssessment.Value = m_tblPupilApplication.StartAssessment
            cbxResource.Value = m_tblPupilApplication.ResourceGroup
            dtStartDate.Value = m_tblPupilApplication.StartDate

            cbxSubject.Value = m_tblPupilApplication.Subject

            ' Locks the provision, plan, rate, subsidy, remission, date, resource and payment
            ' inputs so an existing application shows its saved terms only.
            cbxSubsidy.ReadOnly = True
            chkSubsidy.Enabled = False

            cbxProvisionType.Visible = False
            lblProvisionType.Visible = False

            cbxActivityPlan.ReadOnly = True
            lblProvision.Visible = False
            cbxProvision.Visible = False
            chkTuitionRemission.Enabled = False

            cbxTuitionRemission.ReadOnly = True
            cbxActivityRate.ReadOnly = True
            optLessonType.Enabled = False

            dtStartDate.ReadOnly = True
            optHire.Enabled = False
            cbxResource.ReadOnly = True
            cbxCustomer.ReadOnly = True
            cbxInvoiceSet.ReadOnly = True
            txtDuration.Enabled = False

            txtTuitionNotes.ReadOnly = True
            optPaymentType.Enabled = False
            ' The stored component amounts are shown as currency exactly as saved, with no
            ' recalculation.
            txtTuitionCost.Text = Format(Me.m_tblPupilApplication.TuitionCost, "Currency")
            txtTuitionSubsidy.Text = Format(Me.m_tblPupilApplication.TuitionSubsidyAmt, "Currency")
            txtTuitionMulti.Text = Format(Me.m_tblPupilApplication.MultiActivityAmt, "Currency")
            txtTuitionSibling.Text = Format(Me.m_tblPupilApplication.SiblingDiscountAmt, "Currency")
            txtPayerRemissionDsc.Text = Me.m_tblPupilApplication.PayerTuitionRemissionDsc
            txtTuitionPayerRemission.Text = Format(Me.m_tblPupilApplication.PayerTuitionRemissionAmt, "Currency")
            txtTuitionRemission.Text = Format(Me.m_tblPupilApplication.TuitionRemissionAmt, "Currency")
            txtEnrolment.Text = Format(Me.m_tblPupilApplication.EnrolmentFee, "Currency")
            ' Net tuition is cost minus subsidy, multi-activity, sibling, payer remission and
            ' remission. For example, 200 − 20 − 10 − 5 − 0 − 15 gives 150.
            Dim dblTuitionCost As Double = 0
            With Me.m_tblPupilApplication
                dblTuitionCost = .TuitionCost - _
                .TuitionSubsidyAmt - _
                .MultiActivityAmt - .SiblingDiscountAmt - _
               .PayerTuitionRemissionAmt - _
               .TuitionRemissionAmt
            End With
            ' For credit-based rates, the first charge row's Band1Charge is applied per hour of
            ' txtDuration. For example, Band1Charge 30 with a duration of 90 adds 30 × 1.5 = 45.
            If Me.m_CreditBased = True Then

                Dim CreditChange As Double = 0

                If cbxActivityRate.Value IsNot Nothing AndAlso CType(cbxActivityRate.Value, Guid) <> Guid.Empty Then
                    Using objActivityRate = New ActivityRate(Common.ConnectionKey)
                        CreditChange = (objActivityRate.GetActivityRate(cbxActivityRate.Value).tblActivityRateCharges(0).Band1Charge * (txtDuration.Value / 60)) 'for an hour credit
                    End Using
                End If

                dblTuitionCost = dblTuitionCost + CreditChange
            End If
            ' The net total never shows below zero. The total cost adds the enrolment fee to the
            ' clamped value: a net of −10 with a fee of 25 shows tuition 0 and total 25.
            If dblTuitionCost < 0 Then
                dblTuitionCost = 0
            End If
            txtTotalTuitionCost.Text = Format(dblTuitionCost, "Currency")
            txtTotalCost.Text = Format(dblTuitionCost + m_tblPupilApplication.EnrolmentFee, "Currency")

            If m_tblPupilApplication.PrintReceipt = True Then
                chkReceiptRequired.Checked = True
            ElseIf m_tblPupilApplication.PrintReceipt = False Then
                chkReceiptRequired.Checked = False
            End If

        End If
        ' Applies to new and existing applications alike. The remission box is shown only when a
        ' remission is stored, and the UseRemissions check below can hide it again.
        If m_tblPupilApplication.TuitionRemission Is Nothing Then
            chkTuitionRemission.Checked = False
            txtTuitionRemission.Text = 0
        Else
            chkTuitionRemission.Checked = True
            txtTuitionRemission.Visible = True
            cbxTuitionRemission.Value = m_tblPupilApplication.TuitionRemission
        End If
        'Check if subjects option is on
        If mParameterEducation.UseSubjects Then
            lblSubject.Visible = True
            cbxSubject.Visible = True
        Else
            lblSubject.Visible = False
            cbxSubject.Visible = False
        End If

        If mParameterEducation.UseSubsidies Then
            chkSubsidy.Visible = True
        Else
            chkSubsidy.Visible = False
            cbxSubsidy.Visible = False
        End If

        If mParameterEducation.UseRemissions Then
            chkTuitionRemission.Visible = True
            lblPayerRemission.Visible = True
            txtPayerRemissionDsc.Visible = True
            txtTuitionPayerRemission.Visible = True
        Else
            chkTuitionRemission.Visible = False
            cbxTuitionRemission.Visible = False
            txtTuitionRemission.Visible = False
            lblPayerRemission.Visible = False
            txtPayerRemissionDsc.Visible = False
            txtTuitionPayerRemission.Visible = False
        End If

        ' This follows the UseSubsidies check, so a stored subsidy makes cbxSubsidy visible even
        ' when chkSubsidy has been hidden.
        If m_tblPupilApplication.TuitionSubsidy IsNot Nothing Then
            chkSubsidy.Checked = True
            Me.cbxSubsidy.Value = Me.m_tblPupilApplication.TuitionSubsidy
            cbxSubsidy.Visible = True
        Else
            chkSubsidy.Checked = False
            cbxSubsidy.Visible = False
        End If

        txtPaymentNotes.Text = m_tblPupilApplication.PaymentNotes
        ' Only a new application shows the raw TuitionCost here; an existing one already shows the
        ' net total plus the enrolment fee.
        If Me.isNewApplication Then
            txtTotalCost.Text = Format(Me.m_tblPupilApplication.TuitionCost, "Currency")
        End If
        txtTotalPaid.Text = Format(Me.m_tblPupilApplication.PaidWithApplication, "Currency")

        'Add the change handlers

        AddHandlers()

        ' These assignments come after the handlers are attached, so payment-type and text
        ' handlers may run for them. That is why Modified is cleared afterwards.
        optPaymentType.Value = m_tblPupilApplication.PaymentType
        ' A cheque number is shown only for payment type 1.
        If m_tblPupilApplication.PaymentType = 1 Then
            txtChequeNo.Text = m_tblPupilApplication.ChequeNo
        End If
        Me.DoRecalculation = True

        ' Cleared last so that handler runs caused by filling the form do not count as user edits.
        Me.Modified = False

        ' Records the plan shown once loading is done.
        Me.m_ActivityPlanID = cbxActivityPlan.Value

        ' A course application without a selected module shows an error and returns before
        ' ValuesChanged; every other case recalculates. The course and module handlers repeat this
        ' check.
        If Me.isCourseApplication And cbxModule.Value IsNot Nothing Then
            ValuesChanged()
        ElseIf Me.isCourseApplication Then
            CoreFunctions.ShowErrorMessage("The selected course has no modules defined please define some or change the course", "Course Application")
            Exit Sub
        Else
            ValuesChanged()
        End If


    End Sub

    ''' <summary>
    ''' Shared by many controls; it only sets Modified, so extra calls have no further effect.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' handlersAdded makes repeat calls a no-op. Without it, each DisplayApplication call would add
    ''' another subscription and each handler would run once per subscription. cbxAssessment is
    ''' wired to FormDataChanged twice, which is harmless for the reason given on FormDataChanged.
    ''' </summary>
    Private Sub AddHandlers()
        If handlersAdded Then Exit Sub
        handlersAdded = True
        AddHandler Me.cbxActivityRate.ValueChanged, AddressOf cbxActivityRate_ValueChanged
        AddHandler Me.cbxResource.ValueChanged, AddressOf cbxResource_ValueChanged
        AddHandler Me.chkHireRemission.CheckedChanged, AddressOf chkHireRemission_CheckedChanged
        AddHandler Me.cbxHireRate.ValueChanged, AddressOf cbxHireRate_ValueChanged
        AddHandler Me.cbxHireRemission.ValueChanged, AddressOf cbxHireRemission_ValueChanged
        AddHandler Me.cbxHireSubsidy.ValueChanged, AddressOf cbxHireSubsidy_ValueChanged
        AddHandler Me.chkHireSubsidy.CheckedChanged, AddressOf chkHireSubsidy_CheckedChanged
        AddHandler Me.txtTotalPaid.TextChanged, AddressOf Me.FormDataChanged
        AddHandler txtPaymentNotes.TextChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtChequeNo.TextChanged, AddressOf Me.FormDataChanged
        AddHandler Me.cbxAssessment.ValueChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtPayerName.TextChanged, AddressOf Me.FormDataChanged
        AddHandler Me.cbxTuitionRemission.ValueChanged, AddressOf Me.cbxTuitionRemission_ValueChanged
        AddHandler Me.chkTuitionRemission.CheckedChanged, AddressOf Me.chkTuitionRemission_CheckedChanged
        AddHandler Me.cbxSubsidy.ValueChanged, AddressOf Me.cbxSubsidy_ValueChanged
        AddHandler Me.dtStartDate.ValueChanged, AddressOf Me.dtStartDate_ValueChanged
        AddHandler Me.dtStartDate.Validating, AddressOf Me.dtStartDate_Validating
        AddHandler Me.chkReceiptRequired.CheckedChanged, AddressOf Me.FormDataChanged
        AddHandler Me.chkSubsidy.CheckedChanged, AddressOf Me.chkSubsidy_CheckedChanged
        AddHandler Me.cbxActivityPlan.ValueChanged, AddressOf Me.cbxActivity_ValueChanged
        AddHandler Me.cbxCustomer.Leave, AddressOf Me.cbxCustomer_Leave
        AddHandler Me.cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged
        AddHandler Me.cbxProvision.ValueChanged, AddressOf Me.cbxProvision_ValueChanged
        AddHandler Me.optActivityPlan.ValueChanged, AddressOf Me.optActivityPlan_ValueChanged
        AddHandler Me.optPaymentType.ValueChanged, AddressOf Me.optPaymentType_ValueChanged
        AddHandler Me.optHire.ValueChanged, AddressOf Me.optHire_ValueChanged

        AddHandler Me.chkAuditionRequired.CheckedChanged, AddressOf Me.FormDataChanged
        AddHandler Me.chkUnaccompaniedLeaver.CheckedChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtPrevYearsInTuition.ValueChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtStartGrade.TextChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtTuitionNotes.TextChanged, AddressOf Me.FormDataChanged
        AddHandler Me.cbxAssessment.ValueChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtPaymentNotes.ValueChanged, AddressOf Me.FormDataChanged

        ' Both handlers run for each duration change, in the order added: first Modified is set,
        ' then txtDuration_ValueChanged runs.
        AddHandler Me.txtDuration.ValueChanged, AddressOf Me.FormDataChanged
        AddHandler Me.txtDuration.ValueChanged, AddressOf Me.txtDuration_ValueChanged

        AddHandler Me.cbxCourse.ValueChanged, AddressOf Me.cbxCourse_ValueChanged
        AddHandler Me.cbxModule.ValueChanged, AddressOf Me.cbxModule_ValueChanged


    End Sub

    ''' <summary>
    ''' Ignores typed text that matches no list item. mPendingState keeps the flag's earlier value,
    ''' so only the call that set m_ReCalculatePending clears it. Nested handler runs started by the
    ''' module reload then see it still True. Exceptions are rethrown unchanged after Finally
    ''' restores the flag.
    ''' </summary>
    Private Sub cbxCourse_ValueChanged(sender As Object, e As EventArgs)
        If cbxCourse.IsItemInList = False Then Exit Sub

        Dim mPendingState As Boolean = m_ReCalculatePending
        Try
            If Not mPendingState Then m_ReCalculatePending = True

            ComboLookup.LookupCourseModule(cbxModule, cbxCourse.Value)
        Catch ex As Exception
            Throw
        Finally
            If Not mPendingState Then
                m_ReCalculatePending = False
            End If
        End Try

        ' The flag is already restored here, so ValuesChanged runs with m_ReCalculatePending at
        ' its earlier value.
        If Me.isCourseApplication And cbxModule.Value IsNot Nothing Then
            ValuesChanged()
        ElseIf Me.isCourseApplication Then
            CoreFunctions.ShowErrorMessage("The selected course has no modules defined please define some or change the course", "Course Application")
            Exit Sub
        Else
            ValuesChanged()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same m_ReCalculatePending save-and-restore as cbxCourse_ValueChanged, so the flag
    ''' stays set across the plan reload and the rate change.
    ''' </summary>
    Private Sub cbxModule_ValueChanged(sender As Object, e As EventArgs)
        If cbxModule.IsItemInList = False Then Exit Sub

        Dim mPendingState As Boolean = m_ReCalculatePending
        Try
            If Not mPendingState Then m_ReCalculatePending = True
            ' With modules present, plans are reloaded for the module within the academic-year
            ' bounds. The module's DefaultActivityRate is then put into cbxActivityRate, which may
            ' fire its attached handler while the pending flag is set. With no modules, the error
            ' names the course from cbxCourse's selected row.
            If cbxModule.Rows.Count <> 0 Then
                'Load the activity plan
                ComboLookup.LookupActivityPlan(cbxActivityPlan, cbxCustomer.Value, Guid.Empty, cbxModule.Value, Me.m_AcademicYearFromDate, Me.m_AcademicYearToDate, Guid.Empty)
                'Set the rate if rate is null 
                Dim mTblModule As Tortenix.DataObject.dtoCourseModuleLookup = cbxModule.SelectedRow.ListObject
                cbxActivityRate.Value = mTblModule.DefaultActivityRate
            Else
                CoreFunctions.ShowErrorMessage($"Course {cbxCourse.SelectedRow.Cells("CourseDsc").Value} has no modules defined.", "Course")
            End If

        Catch ex As Exception
            Throw
        Finally

            If Not mPendingState Then
                m_ReCalculatePending = False
            End If
        End Try

        If Me.isCourseApplication And cbxModule.Value IsNot Nothing Then
            ValuesChanged()
        ElseIf Me.isCourseApplication Then
            CoreFunctions.ShowErrorMessage("The selected course has no modules defined please define some or change the course", "Course Application")
            Exit Sub
        Else
            ValuesChanged()
        End If
    End Sub


    ''' <summary>
    ''' Ignores typed text and a missing selected row.
    ''' </summary>
    Private Sub cbxProvision_ValueChanged(sender As Object, e As EventArgs)
        If cbxProvision.IsItemInList = False OrElse _
            Me.cbxProvision.SelectedRow Is Nothing _
            Then Exit Sub
        Try
            m_ProvisionChange = True

            ' The two comparisons together catch any date that differs from the provision's
            ' StartDate, so the start date is always snapped to it. m_ProvisionChange is True
            ' during the assignment and is reset in Finally, even if an exception occurs.
            If Me.dtStartDate.Value < Me.cbxProvision.SelectedRow.Cells("StartDate").Value OrElse _
                Me.dtStartDate.Value > Me.cbxProvision.SelectedRow.Cells("StartDate").Value _
                Then
                Me.dtStartDate.Value = Me.cbxProvision.SelectedRow.Cells("StartDate").Value
            End If

        Catch ex As Exception
            Throw
        Finally
            m_ProvisionChange = False
        End Try


    End Sub


End Class
