' Turns a resource hire application held in m_tblResourceApplication into saved hire, invoice,
' optional receipt and ledger allocation records, and keeps the form's cost fields in step with
' the chosen rate, subsidy and remission. UpdateData copies the form controls into
' m_tblResourceApplication, and UpdateOK reads those fields to build and save the records.
' SearchCompleted fills in the pupil and payer details from lookup results and then calls
' GetValues, which recalculates the shown hire cost, deductions and total. ValidEntry checks the
' entry and payment rules and reports the first one broken through ShowErrorMessage.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Base
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmResourceApplication
    Inherits frmInputBase

    ''' <summary>
    ''' Builds a hire with one requirement and one billing period, one invoice with one line and,
    ''' when a non-zero payment was entered, a payslip. It saves them through the Dashboard data
    ''' classes in this order: ledger allocation, payslip, invoice, hire, application, all sharing
    ''' UpdateContext. It returns False with Modified cleared if no hire rate is chosen or no pupil
    ''' name is shown; otherwise it returns True after the saves.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If cbxHireRate.Value Is Nothing Then
            ShowErrorMessage("You must create a hire type activity rate before creating a resource application", "Resource Application")
            Modified = False
            Return False
        End If
        If txtPupilName.Text = "" Then
            ShowErrorMessage("You must select a pupil befor you can save a resource application", "Resource Application")
            Modified = False
            Return False
        End If
        Dim LocalHire As New tblResourceHireLoan
        With LocalHire
            .HireType = m_tblResourceApplication.CustomerType

            ' "P" is a pupil hire billed to the pupil. "S" and "C" go to the customer contact. "X"
            ' records both the customer and the pupil. Any other code leaves IsHire at its default,
            ' and every code but "P" takes the customer contact (below).
            If .HireType = "P" Then
                .IsHire = True
                .ContactID = m_tblResourceApplication.PupilID
            ElseIf .HireType = "S" Or .HireType = "C" Then
                .IsHire = False
                .ContactID = m_tblResourceApplication.CustomerContactID
            ElseIf .HireType = "X" Then
                .IsHire = False
                .ContactID = m_tblResourceApplication.CustomerContactID
                .PupilID = m_tblResourceApplication.PupilID
            End If


            .DateOfAgreement = m_tblResourceApplication.ApplicationDate

            ' Overrides the contact set above for every code but "P", so an unrecognised code
            ' still gets the customer contact.
            If .HireType <> "P" Then .ContactID = m_tblResourceApplication.CustomerContactID
            .HireNotes = m_tblResourceApplication.Notes
            .Debtor = m_tblResourceApplication.Debtor
            .BillingType = m_tblResourceApplication.BillingType

        End With
        ' The HireID is copied before the hire is saved, so the application receives whatever
        ' value the new hire object holds at this point.
        m_tblResourceApplication.HireID = LocalHire.HireID
        'resource hire
        Dim LocalResourceHire As New tblResourceHireLoanRequirement
        With LocalResourceHire
            ' One requirement per application, charged at the chosen activity rate; it joins the
            ' hire's collection and is passed along with the hire when that is saved.
            .Quantity = 1
            .ActivityRate = m_tblResourceApplication.ActivityRate

            LocalHire.tblResourceHireLoanRequirements.Add(LocalResourceHire)
        End With
        'hire --- create an invoice for data proc to pick up
        Dim LocalInvoice As New tblDLInvoice
        With LocalInvoice
            Using DAL As New Tortenix.Dashboard.DLInvoice(CoreV4.Common.ConnectionKey)
                ' Asks the invoice data class for the next invoice number; the argument 0 is
                ' passed as it stands.
                .TransNo = DAL.GetDLGetNextInvoiceNo(0)
            End Using
            'Invoice Date
            .TransDate = m_tblResourceApplication.ApplicationDate
            'Invoice Value
            .TransValue = m_tblResourceApplication.HireCost
            'Due Date
            .DueDate = Now.Date
            'Print Required
            .PrintRequired = True
            .OrderNo = ""
            .Status = "N"
            .InvoiceHeading = "Resource Hire"
            .FootNotes = ""
            .RequiresFinanceSync = Convert.ToBoolean(0)

            Using BTDAL As New Tortenix.Dashboard.BillingType(CoreV4.Common.ConnectionKey)
                ' Picks the billing period for the hire's billing type as of today, not the
                ' application date; the hire billing period below reuses this value.
                .BillingPeriod = BTDAL.GetBillingPeriodFromDate(LocalHire.BillingType.Value, Now.Date).BillingPeriod
            End Using
            'BillingType / Date ==== term 1 / term 2 etc... 
            .Debtor = m_tblResourceApplication.Debtor
            .InvoiceSetId = m_tblResourceApplication.InvoiceSet
        End With
        'hire invoice billing period
        Dim LocalHireBillingPeriod As New tblResourceHireLoanBillingPeriod
        With LocalHireBillingPeriod
            .BillingPeriod = LocalInvoice.BillingPeriod
            .Remission = m_tblResourceApplication.Remission
            .PayerRemission = m_tblResourceApplication.PayerRemission
            .HireCost = m_tblResourceApplication.HireCost
            .RemissionAmt = m_tblResourceApplication.RemissionAmt
            .PayerRemissionAmt = m_tblResourceApplication.PayerRemissionAmt
            .SiblingDiscountAmt = m_tblResourceApplication.SiblingDiscountAmt
            .GoodsValue = m_tblResourceApplication.HireCost
            .VATValue = 0.0
            .Status = "R"
            .CalculationDsc = ""
            .BillingNarrative = ""
            ' Links the billing period to the invoice by the TransID the invoice object holds
            ' before it is saved.
            .InvoiceTransID = LocalInvoice.TransID
            .Funding = m_tblResourceApplication.Funding
        End With
        LocalResourceHire.tblResourceHireLoanBillingPeriods.Add(LocalHireBillingPeriod)
        'hire Invoice Line
        Dim LocalInvoiceLine As New tblDLInvoiceLine
        'Get the vat code for the default vat code
        Dim LocalVATCode As New tblVATCode
        Using vatdal As New Tortenix.Dashboard.VATCode(CoreV4.Common.ConnectionKey)
            ' The VAT code is the finance parameters' default, not one taken from the rate or the
            ' resource.
            LocalVATCode = vatdal.GetVATCode(ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey).VATCode.Value)

        End Using
        With LocalInvoiceLine
            .TransID = LocalInvoice.TransID
            .TransLineNo = 1
            .GoodsValue = LocalInvoice.TransValue
            .SourceType = 3
            ' The line points back at the hire billing period through SourceID.
            .SourceID = LocalHireBillingPeriod.ResourceHireLoanBillingPeriod
            .VATCode = LocalVATCode.VATCode
            .VATRate = LocalVATCode.VATRate
            ' VAT is the rate taken as a percentage of the goods value: a rate of 20 on goods of
            ' 50.00 gives 10.00. The hire billing period above records VATValue 0.
            .VATValue = .VATRate / 100 * .GoodsValue
            .Narrative = "Resource application for pupil:" & txtPupilName.Text & "."
            .Funding = m_tblResourceApplication.Funding
            .Department = m_tblResourceApplication.Department
            Using Ra As New Tortenix.Dashboard.ResourceGroup(CoreV4.Common.ConnectionKey)
                ' The ledger code comes from the resource group chosen on the application.
                .LedgerCodeID = Ra.GetResourceGroup(m_tblResourceApplication.ResourceGroup).LedgerCodeID
            End Using

            .PupilID = m_tblResourceApplication.PupilID
            .ActivityRate = m_tblResourceApplication.ActivityRate
        End With
        Using ORDAL As New Tortenix.Dashboard.Payslip(CoreV4.Common.ConnectionKey)
            ' A receipt is raised only when the total paid is non-zero; ValidEntry demands a zero
            ' amount for OnAccount, so an on-account application that passed it skips this block.
            If txtTotalPaid.Value <> 0 Then
                Dim LocalPayslip As New tblPayslip
                Dim LocalPayslipLine As tblPayslipLine
                With LocalPayslip
                    .TransDate = m_tblResourceApplication.ApplicationDate
                    .TransValue = m_tblResourceApplication.PaidValue


                    LocalPayslipLine = New tblPayslipLine
                    With LocalPayslipLine
                        ' The payslip line carries the invoice's TransID, not the payslip's.
                        .TransID = LocalInvoice.TransID
                        .TransLineNo = 1
                        .AccountType = 127
                        .AccountNo = m_tblResourceApplication.Debtor
                        .TransValue = m_tblResourceApplication.PaidValue
                        ' Cash, Cheque and Card pass their PaymentType values (0, 1, 3) on as the
                        ' receipt type; any other type, such as OnAccount, is stored as 2.
                        If optPaymentType.Value = PaymentType.Cash Or optPaymentType.Value = PaymentType.Cheque Or optPaymentType.Value = PaymentType.Card Then
                            .ReceiptType = optPaymentType.Value
                        Else
                            .ReceiptType = 2
                        End If
                        ' Mid from position 1 for 50 characters caps the narrative at 50
                        ' characters, so a long pupil name is cut short.
                        .Narrative = Mid("Receipt with Resource Application for:" & txtPupilName.Text & ".", 1, 50)
                        If optPaymentType.Value = PaymentType.Cheque Then
                            .ChequeNo = txtChequeNo.Value
                        End If
                        .PaySlipNo = ""
                        .InvoiceSetID = m_tblResourceApplication.InvoiceSet
                        .BillingType = m_tblResourceApplication.BillingType
                    End With
                    'Add the Allocation Section here --

                    If ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey).UseDetailedAllocation = True Then
                        ' With detailed allocation turned on, the payment is matched to the
                        ' invoice line, with the invoice line on the debit side (type 110) and the
                        ' payslip line on the credit side (type 510). The allocation is saved
                        ' here, before the payslip and the invoice themselves.
                        Dim Allocation = New tblLedgerAllocation

                        Allocation.DebitTransID = LocalInvoice.TransID
                        Allocation.DebitTransLineID = LocalInvoiceLine.TransLineID
                        Allocation.DebitTransType = 110

                        Allocation.CreditTransID = LocalPayslip.TransID
                        Allocation.CreditTransLineID = LocalPayslipLine.TransLineId
                        Allocation.CreditTransType = 510

                        ' The amount is the paid value negated, so a payment of 40.00 is allocated
                        ' as -40.00.
                        Allocation.Amount = LocalPayslip.TransValue * -1
                        Using la As New Tortenix.Dashboard.LedgerAllocation(CoreV4.Common.ConnectionKey)
                            la.UpdateLedgerAllocation(UpdateContext, Allocation)
                        End Using
                    End If


                    ' The line is attached just before the payslip is passed to UpdatePayslip, so
                    ' it goes along with it.
                    .tblPayslipLines.Add(LocalPayslipLine)
                    ORDAL.UpdatePayslip(UpdateContext, LocalPayslip)
                End With

            End If
            ' The invoice line is attached whether or not a payment was taken, and the invoice is
            ' saved while the payslip data class is still open.
            LocalInvoice.tblDLInvoiceLines.Add(LocalInvoiceLine)

            Using DAL As New Tortenix.Dashboard.DLInvoice(CoreV4.Common.ConnectionKey)
                DAL.UpdateDLInvoice(UpdateContext, LocalInvoice)
            End Using
        End Using

        LocalResourceHire.tblResourceHireLoanBillingPeriods.Add(LocalHireBillingPeriod)

        Using RHLDAL As New Tortenix.Dashboard.ResourceHireLoan(CoreV4.Common.ConnectionKey)

            ' The hire goes to the data class with its requirement and billing period attached.
            RHLDAL.UpdateResourceHireLoan(UpdateContext, LocalHire)
        End Using

        'done bye  how was your stay
        Using DAL As New Tortenix.Dashboard.ResourceApplication(CoreV4.Common.ConnectionKey)
            ' The application is saved last, after its HireID was copied from the hire.
            DAL.UpdateResourceApplication(UpdateContext, m_tblResourceApplication)
        End Using
        Modified = False
        Return True
    End Function

    ''' <summary>
    ''' Copies the form's controls into m_tblResourceApplication, the object UpdateOK reads. Fields
    ''' that set the charge (start date, customer, rate, subsidy, resource and cost) are copied only
    ''' for a new application, while payment, billing, funding and department fields are copied
    ''' every time.
    ''' </summary>
    Public Overrides Sub UpdateData()
        With m_tblResourceApplication
            If isNewApplication Then
                ' Rewrites the paid amount as currency text; PaidValue is still taken from the
                ' control's Value at the end.
                txtTotalPaid.Text = Format(txtTotalPaid.Text, "Currency")
                .StartDate = dtStartDate.Value.Date
                .CustomerContactID = cbxCustomer.Value
                .ActivityRate = cbxHireRate.Value
                If chkHireSubsidy.Checked Then
                    .Subsidy = cbxHireSubsidy.Value
                    ' Mid from position 2 drops the first character of the currency text, the
                    ' symbol, before Val reads it, so £12.50 gives 12.5.
                    .SiblingAmt = Val(Mid(txtHireSubsidy.Text, 2))
                Else
                    ' With the subsidy unticked, no subsidy is stored and the sibling amount is
                    ' zero.
                    .Subsidy = Nothing
                    .SiblingAmt = 0
                End If
                .ResourceGroup = cbxResource.Value
                .HireCost = Val(Mid(txtHireCost.Text, 2))
                .PaymentNotes = txtPaymentNotes.Text
                .Notes = txtHireNotes.Value
            End If
            .PaymentNotes = txtPaymentNotes.Text
            .PaymentType = optPaymentType.Value
            If .PaymentType = PaymentType.Cheque Then
                .ChequeNo = txtChequeNo.Value
            End If
            If chkReceiptRequired.Checked Then
                .PrintReceipt = True
            Else
                .PrintReceipt = False
            End If
            ' CustomerType decides the hire type and the contact choice in UpdateOK.
            .CustomerType = optHireType.Value
            .Notes = txtHireNotes.Text
            .BillingType = cbxBillingtype.Value
            .InvoiceSet = cbxInvoiceSet.Value
            .Funding = cbxFunding.Value
            .Department = cbxDepartment.Value
            .PaidValue = txtTotalPaid.Value
        End With
    End Sub
    Public Delegate Sub ApplicationModifiedEventHandler()

    Public Enum SearchType
        Pupil = 0
        PupilPayer = 1
        PupilAndPupilPayer = 2
    End Enum

    ''' <summary>
    ''' Handles a finished lookup where either item may be Nothing, and each item present fills its
    ''' own part of the form. Either way, the costs are recalculated through GetValues and the form
    ''' is marked modified.
    ''' </summary>
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If Not PupilLKItem Is Nothing Then
            'okely dokely have the lookup item let's get the stuff we need 
            m_tblResourceApplication.PupilID = PupilLKItem.ID
            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName
            Dim newAddress As New Text.StringBuilder
            ' Empty address parts are skipped and each kept part ends in a line break, so the text
            ' ends with CRLF whenever any part is present.
            If PupilLKItem.AddressLine1 <> "" Then newAddress.Append(PupilLKItem.AddressLine1 & vbCrLf)
            If PupilLKItem.AddressLine2 <> "" Then newAddress.Append(PupilLKItem.AddressLine2 & vbCrLf)
            If PupilLKItem.Town <> "" Then newAddress.Append(PupilLKItem.Town & vbCrLf)
            If PupilLKItem.County <> "" Then newAddress.Append(PupilLKItem.County & vbCrLf)
            If PupilLKItem.PostCode <> "" Then newAddress.Append(PupilLKItem.PostCode & vbCrLf)
            txtPupilAddress.Text = newAddress.ToString


            'fin
            'complete the school id container thingy
            'if this is for pupil intendancy how do we do that cos i ain't that payer.
            If m_tblResourceApplication.CustomerContactID = Guid.Empty AndAlso m_tblResourceApplication.CustomerType = "S" Then
                ' Reached only for customer type "S" with no customer contact chosen yet; the full
                ' pupil record is loaded to read its school links.
                Dim LocalPupil As tblPupil
                Using DAL As New Tortenix.Dashboard.Pupil(CoreV4.Common.ConnectionKey)
                    LocalPupil = DAL.GetPupil(PupilLKItem.ID)
                End Using
                Dim SchoolID As Guid = Guid.Empty
                ' Keeps the SchoolID of the last school link, in collection order, that has
                ' started by today; links starting in the future are passed over, and if none
                ' qualify SchoolID stays Guid.Empty.
                For Each LocalPS As tblPupilSchool In LocalPupil.tblPupilSchools
                    If LocalPS.StartDate > Now.Date Then
                        'do nowt 
                    Else
                        SchoolID = LocalPS.SchoolID
                    End If
                Next
                If SchoolID <> Guid.Empty Then
                End If
            End If

            'skip to the bit where we do the cost or whatever.
        End If
        If Not PupilPayerLKItem Is Nothing Then

            ' The payer becomes the application's Debtor, which ValidEntry requires for a new
            ' application and UpdateOK copies onto the hire, the invoice and the payslip line.
            m_tblResourceApplication.Debtor = PupilPayerLKItem.ID
            txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            'Build Payer address..
            Dim newAddress As New Text.StringBuilder
            If PupilPayerLKItem.AddressLine1 <> "" Then newAddress.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
            If PupilPayerLKItem.AddressLine2 <> "" Then newAddress.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
            If PupilPayerLKItem.Town <> "" Then newAddress.Append(PupilPayerLKItem.Town & vbCrLf)
            If PupilPayerLKItem.County <> "" Then newAddress.Append(PupilPayerLKItem.County & vbCrLf)
            If PupilPayerLKItem.PostCode <> "" Then newAddress.Append(PupilPayerLKItem.PostCode & vbCrLf)
            txtPayerAddress.Text = newAddress.ToString
        End If
        ' DoRecalculation is set before GetValues recomputes the costs.
        DoRecalculation = True
        GetValues()
        Modified = True
    End Sub

    ''' <summary>
    ''' These numbers are stored as receipt types and compared as raw integers in ValidEntry, where
    ''' 1 is Cheque and 5 is OnAccount; 2 is not a member, but UpdateOK uses it as the receipt type
    ''' for any other payment type.
    ''' </summary>
    Private Enum PaymentType
        Cash = 0
        Cheque = 1
        OnAccount = 5
        Card = 3
    End Enum

    ''' <summary>
    ''' Returns False at the first failed check, after showing its message. The selection checks and
    ''' the payer check apply only to a new application, and the payment checks always apply.
    ''' </summary>
    Private Function ValidEntry() As Boolean
        'Checks Are,, needs a hire rate chosen
        'Needs an instrument chosen
        If IsNewApplication = True Then
            If cbxHireRate.Value Is Nothing Then
                ShowErrorMessage("You must select the charge for the Tuition", "Verify Entry")
                Return False
            End If

            If cbxResource.Value Is Nothing Then
                ShowErrorMessage("You must select the Instrument the Pupil is Playing", "Verify Entry")
                Return False
            End If

            If chkHireSubsidy.Checked = True AndAlso cbxHireSubsidy.Value Is Nothing Then
                ShowErrorMessage("You have ticked the tuition subsidy box and must therefore select the subsidy", "Verify Entry")
                Return False
            End If

            If chkHireRemission.Checked = True And cbxHireRemission.Value Is Nothing Then
                ShowErrorMessage("You have ticked the hire remission box and must therefore select the Remission", "Verify Entry")
                Return False
            End If

            If m_tblResourceApplication.Debtor = Guid.Empty Then
                ShowErrorMessage("You must specify a Payer in order to continue", "Payer Details")
                Return False
            End If
        End If

        ' A cheque must have a cheque number.
        If CInt(optPaymentType.Value) = 1 Then
            If txtChequeNo.Text = "" Then
                ShowErrorMessage("You must specify a Cheque No in order to continue", "Payer Details")

                Return False
            End If
        End If

        ' Reached only when a number is present: a cheque numbered 123 with paid text £0.00 stops
        ' here, before the general paid-amount check below would also reject it.
        If (CInt(optPaymentType.Value) = 1 AndAlso txtChequeNo.Text <> "") And Val(Mid(txtTotalPaid.Text, 2)) = 0 Then
            ShowErrorMessage("Please enter the paid amount for the cheque", "Total Paid")
            Return False
        End If

        ' Every type other than OnAccount needs a non-zero paid amount, and the next check makes
        ' OnAccount carry none.
        If CInt(optPaymentType.Value) <> 5 AndAlso Val(Mid(txtTotalPaid.Text, 2)) = 0 Then
            ShowErrorMessage("You have selected a payment type other than OnAccount but not entered a Paid Amount", "Verify Details")
            Return False
        End If
        If CInt(optPaymentType.Value) = 5 AndAlso Val(Mid(txtTotalPaid.Text, 2)) <> 0 Then
            ShowErrorMessage("You have selected a payment type of OnAccount but also entered a Paid Amount", "Verify Details")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Recomputes the hire cost, subsidy and remission, writes them out as currency text and shows
    ''' the total after deductions. It starts from the cost already in txtHireCost and replaces it
    ''' with the rate's resolved cost only when both a hire rate and a funding source are chosen.
    ''' </summary>
    Private Sub GetValues()
        m_HireCost = txtHireCost.Value
        If cbxHireRate.Value IsNot Nothing AndAlso cbxFunding.Value IsNot Nothing Then
            Using ARDal As New Tortenix.Dashboard.ActivityRate(CoreV4.Common.ConnectionKey)
                Dim LocalPFinance = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)
                ' The resolved cost depends on the rate, the funding, the start date and the
                ' finance flag UseAlternateDDRate; the two False arguments are passed as they
                ' stand.
                m_HireCost = ARDal.GetActivityRateResoledCost(cbxHireRate.Value, cbxFunding.Value, dtStartDate.Value, False, False, LocalPFinance.UseAlternateDDRate).ActivityRateResolvedCost
            End Using
        End If
        ' When the box is unticked or no subsidy is chosen, m_SubsidyAmt keeps whatever value it
        ' already had, and the remission block below behaves the same way.
        If chkHireSubsidy.Checked = True AndAlso Not cbxHireSubsidy.Value = Nothing Then
            Dim LocalSubsidy As tblSubsidy
            Using SDAL As New Tortenix.Dashboard.Subsidy(CoreV4.Common.ConnectionKey)
                LocalSubsidy = SDAL.GetSubsidy(cbxHireSubsidy.Value)
            End Using
            ' A "P" subsidy is a percentage of the hire cost, so 10 on a cost of 80.00 gives 8.00;
            ' any other type is a fixed amount.
            If LocalSubsidy.SubsidyType = "P" Then
                m_SubsidyAmt = LocalSubsidy.SubsidyValue / 100 * m_HireCost
            Else
                m_SubsidyAmt = LocalSubsidy.SubsidyValue
            End If
        End If
        If chkHireRemission.Checked = True AndAlso Not cbxHireRemission.Value = Nothing Then
            Dim LocalRemission As tblRemission
            Using RDAL As New Tortenix.Dashboard.Remission(CoreV4.Common.ConnectionKey)
                LocalRemission = RDAL.GetRemission(cbxHireRemission.Value)
            End Using
            ' A "P" remission is a percentage of the cost. Any other type is a fixed amount.
            If LocalRemission.RemissionType = "P" Then
                m_RemissionAmt = LocalRemission.RemissionValue / 100 * m_HireCost
            Else
                m_RemissionAmt = LocalRemission.RemissionValue
            End If
        End If
        txtHireCost.Text = Format(m_HireCost, "Currency")
        txtHireSubsidy.Text = Format(m_SubsidyAmt, "Currency")
        txtHireRemission.Text = Format(m_RemissionAmt, "Currency")
        ' The sibling amount shown comes from SiblingDiscountAmt, which this method does not
        ' compute.
        txtHireSibling.Text = Format(m_tblResourceApplication.SiblingDiscountAmt, "Currency")
        Dim TotalAmount As Double = 0
        With m_tblResourceApplication
            ' Only visible deduction fields count, read back from the controls just written, with
            ' txtPayerHireRemission read as it stands. A cost of 100.00 less subsidy 10.00,
            ' sibling 5.00 and remission 20.00 gives 65.00.
            TotalAmount = m_HireCost
            If txtHireSubsidy.Visible Then TotalAmount -= txtHireSubsidy.Value
            If txtHireSibling.Visible Then TotalAmount -= txtHireSibling.Value
            If txtPayerHireRemission.Visible Then TotalAmount -= txtPayerHireRemission.Value
            If txtHireRemission.Visible Then TotalAmount -= txtHireRemission.Value
            ' Deductions larger than the cost are clamped, so a cost of 50.00 with 70.00 of
            ' deductions shows 0.00.
            If TotalAmount < 0 Then TotalAmount = 0
        End With
        txtTotalHireCost.Text = Format(TotalAmount, "Currency")
        ' The total cost shown is always the same as the hire total.
        txtTotalCost.Text = txtTotalHireCost.Text
        Modified = True
    End Sub

    Private Delegate Sub dActivityPlanAdded(ByVal ActivityPlan As Guid)
End Class
