' Loads a resource application into the form, attaches the edit handlers and reacts to user
' changes by recalculating charges or flagging the form as modified. DisplayApplication turns off
' DoRecalculation and sets control visibility from the education and finance parameters. A new
' record takes its customer, rate and resource from the combos; an existing one loads its pupil,
' payer, receipt state and cost figures. It then calls AddHandlers once and ends with GetValues.
' The handlers share m_AcademicYearFromDate and m_AcademicYearToDate, the Modified flag and
' GetValues; most combo handlers recalculate only when IsItemInList is true.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions

Partial Public Class frmResourceApplication
    Inherits frmInputBase

    ''' <summary>
    ''' Controls are re-enabled first because a previous new-application display may have hidden or
    ''' locked them. The existing-record branch then locks what cannot change. Handlers are attached
    ''' only near the end, so the control assignments made before that do not trigger recalculation
    ''' on the first display.
    ''' </summary>
    Private Sub DisplayApplication()

        ' set flag so amounts etc do not get recalculated
        DoRecalculation = False

        ' Enable textboxes as some values are hidden during new application creation
        txtTotalPaid.ReadOnly = False
        optPaymentType.Enabled = True
        txtChequeNo.ReadOnly = False
        txtPayerName.Visible = True
        txtPayerAddress.Visible = True
        chkReceiptRequired.Visible = True

        Dim pe As tblParameterEducation
        ' Funding and department controls are only hidden here, never shown again, so they stay
        ' visible only if the designer or other code left them visible.
        pe = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)

        If pe.UseFunding = False Then
            cbxFunding.Visible = False
            UltraLabel2.Visible = False
        End If
        If pe.UseDepartment = False Then
            cbxDepartment.Visible = False
            lblDepartment.Visible = False
        End If

        ' A new record takes its customer, hire rate and resource group from the current combo
        ' selections; the pupil and payer text boxes start empty until a search fills them.
        If isNewApplication Then
            With m_tblResourceApplication
                .CustomerContactID = CType(Me.cbxCustomer.Value, System.Guid)
                .ActivityRate = CType(cbxHireRate.Value, System.Guid)
                .ResourceGroup = CType(cbxResource.Value, System.Guid)
            End With

            txtPupilName.Text = ""
            txtPupilAddress.Text = ""
            txtPayerName.Text = ""
            txtPayerAddress.Text = ""

            ' The receipt checkbox for a new application defaults to the finance parameter rather
            ' than to a fixed value.
            chkReceiptRequired.Checked = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey).PrintApplicationInvoice

            chkHireSubsidy.Checked = False
            cbxHireSubsidy.Visible = False
        Else

            Dim swYear As Short

            ' The academic year starts in the year of the start date only when its month is on or
            ' after the parameter's start month. For example, with a start month of 9, a start
            ' date in March of year Y gives swYear Y-1, and one in October of year Y gives Y.
            swYear = IIf(m_tblResourceApplication.StartDate.Month >= ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, m_tblResourceApplication.StartDate.Year, m_tblResourceApplication.StartDate.Year - 1)

            'A parameter allows to select the month start of the school year.
            m_AcademicYearFromDate = New Date(swYear, ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, 1)
            ' The year ends on the last day of the month before the start month, one year after
            ' the start date. With a start month of 9 and swYear Y, this gives 31 August Y+1.
            m_AcademicYearToDate = m_AcademicYearFromDate.AddYears(1).AddDays(-1)

            ' Disable buttons as the data defining the tyoe of activity cannot be changed
            chkReceiptRequired.Enabled = False
            ' An existing application keeps its pupil and payer, so the search buttons are
            ' disabled.
            btnFindPayer.Enabled = False
            btnFindPupil.Enabled = False

            With m_tblResourceApplication
                ' Get the details of the pupil

                Dim swPupil As tblPupil
                Using oPupil As New Tortenix.Dashboard.Pupil(CoreV4.Common.ConnectionKey)
                    swPupil = oPupil.GetPupil(.PupilID)
                End Using
                If swPupil IsNot Nothing Then
                    ' The address is built one part per line with CRLF separators, so an empty
                    ' part still leaves a blank line in the text box.
                    txtPupilAddress.Text = swPupil.tblContact.AddressLine1 + ControlChars.CrLf + swPupil.tblContact.AddressLine2 + ControlChars.CrLf + swPupil.tblContact.Town + ControlChars.CrLf + swPupil.tblContact.County + ControlChars.CrLf + swPupil.tblContact.PostCode
                Else
                    txtPupilAddress.Text = ""
                End If

                ' Get the details of the payer
                Dim swDebtor As tblDebtor
                Using oPayer As New Tortenix.Dashboard.Debtor(CoreV4.Common.ConnectionKey)
                    swDebtor = oPayer.GetDebtor(.Debtor)
                End Using
                If swDebtor IsNot Nothing Then
                    ' The payer name is the contact's title, first name and last name joined with
                    ' single spaces.
                    txtPayerName.Text = swDebtor.tblContactByDebtor.Title + " " + swDebtor.tblContactByDebtor.FirstName + " " + swDebtor.tblContactByDebtor.LastName
                    txtPayerAddress.Text = swDebtor.tblContactByDebtor.AddressLine1 + ControlChars.CrLf + swDebtor.tblContactByDebtor.AddressLine2 + ControlChars.CrLf + swDebtor.tblContactByDebtor.Town + ControlChars.CrLf + swDebtor.tblContactByDebtor.County + ControlChars.CrLf + swDebtor.tblContactByDebtor.PostCode
                Else
                    txtPayerName.Text = ""
                    txtPayerAddress.Text = ""
                End If

                If swDebtor Is Nothing Then
                    txtPayerName.Text = ""
                    txtPayerAddress.Text = ""
                End If

                ' Get receipt details if activity has been paid for
                If .ReceiptNo <> 0 Then
                    ' Once a receipt number is recorded, the payment type can no longer be
                    ' switched.
                    optPaymentType.Enabled = False
                    Dim swPayslipLine As tblPayslipLine
                    Using oPayslip As New Tortenix.Dashboard.Payslip(CoreV4.Common.ConnectionKey)
                        ' The null-conditional operator makes swPayslipLine Nothing when no
                        ' payslip is returned. Otherwise the line whose TransLineNo equals
                        ' ReceiptLineNo is chosen, and FirstOrDefault gives Nothing when no such
                        ' line exists.
                        swPayslipLine = oPayslip.GetPayslip(.ReceiptID.Value)?.tblPayslipLines.FirstOrDefault(Function(l) l.TransLineNo = .ReceiptLineNo)
                    End Using
                    ' A matching payslip line means the payment still stands, so the paid amount
                    ' and cheque number are fixed.
                    If swPayslipLine IsNot Nothing Then
                        ' Disable data that cannot be reversed
                        txtTotalPaid.ReadOnly = True
                        txtChequeNo.ReadOnly = True
                    Else
                        ' Activity has been reversed
                        .ReceiptID = Nothing
                        .ReceiptNo = 0
                        .ReceiptLineNo = 0
                    End If
                End If

                cbxResource.Value = .ResourceGroup
                cbxHireRate.Value = .ActivityRate
                dtStartDate.Value = .StartDate
                ' The error is only shown; the method goes on to lock the date and resource and
                ' display the amounts.
                If cbxHireRate.Value Is Nothing Then
                    ShowErrorMessage("You must create a hire type activity rate before creating a resource application", "Resource Application")
                End If
                dtStartDate.ReadOnly = True
                cbxResource.ReadOnly = True

                ' These totals use the "Currency" format of the current culture, while
                ' txtTotalHireCost below gets a plain string conversion.
                txtHireCost.Text = Format(.HireCost, "Currency")
                txtHireSubsidy.Text = Format(.SubsidyAmt, "Currency")
                txtPayerHireRemission.Text = Format(.RemissionAmt, "Currency")
                txtHireSibling.Text = Format(.SiblingDiscountAmt, "Currency")

                txtTotalHireCost.Text = CType(.HireCost, String)
                Dim swTotalCost As Double = 0

                With m_tblResourceApplication
                    ' Both PayerRemissionAmt and RemissionAmt are subtracted. For example, a hire
                    ' cost of 100 with a subsidy of 20, a sibling discount of 10, a payer
                    ' remission of 5 and a remission of 80 gives -15, which the next step raises
                    ' to 0.
                    swTotalCost = .HireCost - .SubsidyAmt - .SiblingDiscountAmt - .PayerRemissionAmt - .RemissionAmt
                End With

                If swTotalCost < 0 Then
                    swTotalCost = 0
                End If
                txtTotalCost.Text = Format(swTotalCost, "Currency")

            End With
        End If

        Dim swtblParameterEducation As tblParameterEducation
        swtblParameterEducation = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)

        ' Subsidy and remission controls follow the education parameters for both new and existing
        ' applications, after the branch above.
        If swtblParameterEducation.UseSubsidies Then
            chkHireSubsidy.Visible = True
        Else
            chkHireSubsidy.Visible = False
            cbxHireSubsidy.Visible = False
        End If

        If swtblParameterEducation.UseRemissions Then
            chkHireRemission.Visible = True
            lblPayerRemission.Visible = True
            txtPayerHireRemission.Visible = True
            txtPayerHireRemissionDsc.Visible = True
        Else
            chkHireRemission.Visible = False
            cbxHireRemission.Visible = False
            lblPayerRemission.Visible = False
            txtPayerHireRemission.Visible = False
            txtPayerHireRemissionDsc.Visible = False
        End If

        ' A stored subsidy ticks the checkbox and shows its combo and amount. When handlers are
        ' already attached, changing Checked here fires chkHireSubsidy_CheckedChanged.
        If m_tblResourceApplication.Subsidy IsNot Nothing Then
            chkHireSubsidy.Checked = True
            cbxHireSubsidy.Value = m_tblResourceApplication.Subsidy
            cbxHireSubsidy.Visible = True
            txtHireSubsidy.Visible = True
        Else
            chkHireSubsidy.Checked = False
            cbxHireSubsidy.Visible = False
        End If

        ' add the handlers that save evaluate the application when the user changes some input
        AddHandlers()

        ' update the charges etc.
        GetValues()

    End Sub

    ''' <summary>
    ''' handlersAdded stops a second DisplayApplication call from subscribing every handler again,
    ''' which would make each event run its handler twice.
    ''' </summary>
    Private Sub AddHandlers()
        If Not handlersAdded Then
            handlersAdded = True
            ' Handlers are attached in code rather than with Handles, so the values
            ' DisplayApplication assigns before this point raise no change events.
            AddHandler cbxResource.ValueChanged, AddressOf cbxResource_ValueChanged

            AddHandler chkHireRemission.CheckedChanged, AddressOf chkHireRemission_CheckedChanged
            AddHandler cbxHireRate.ValueChanged, AddressOf cbxHireRate_ValueChanged
            AddHandler cbxHireRemission.ValueChanged, AddressOf cbxHireRemission_ValueChanged
            AddHandler cbxHireSubsidy.ValueChanged, AddressOf cbxHireSubsidy_ValueChanged
            AddHandler chkHireSubsidy.CheckedChanged, AddressOf chkHireSubsidy_CheckedChanged
            ' Text and checkbox edits that do not affect the charges only set Modified, without
            ' calling GetValues.
            AddHandler txtTotalPaid.TextChanged, AddressOf FormDataChanged
            AddHandler txtPaymentNotes.TextChanged, AddressOf FormDataChanged
            AddHandler txtChequeNo.TextChanged, AddressOf FormDataChanged
            AddHandler txtPayerName.TextChanged, AddressOf FormDataChanged
            AddHandler dtStartDate.ValueChanged, AddressOf dtStartDate_ValueChanged
            AddHandler chkReceiptRequired.CheckedChanged, AddressOf FormDataChanged
            AddHandler optPaymentType.ValueChanged, AddressOf optPaymentType_ValueChanged
            AddHandler optHireType.ValueChanged, AddressOf optHireType_ValueChanged

        End If

    End Sub

    Private Sub btnPayer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        ' Each click creates a new search form, and its SearchCompleted event is routed to
        ' SearchCompleted to receive the chosen payer.
        frmSearch = New frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(Dashboard.frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    Private Sub btnPupil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        frmSearch = New frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        ' With no payer chosen yet, the search covers pupils and pupil payers together; once a
        ' payer name is present, only the pupil is searched.
        If txtPayerName.Text = "" Then
            frmSearch.Display(Dashboard.frmSearch.SearchType.PupilAndPupilPayer, False, False)
        Else
            frmSearch.Display(Dashboard.frmSearch.SearchType.Pupil, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Shared handler for edits that need no recalculation; it only marks the form as changed.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Private Sub cbxResource_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' IsItemInList skips recalculation while the typed text matches no list item.
        If cbxResource.IsItemInList Then
            GetValues()
        End If

    End Sub

    ''' <summary>
    ''' Visibility is changed before GetValues in both branches, so the recalculation sees the new
    ''' remission state.
    ''' </summary>
    Private Sub chkHireRemission_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkHireRemission.Checked Then
            cbxHireRemission.Visible = True
            txtHireRemission.Visible = True
            GetValues()
        Else
            cbxHireRemission.Visible = False
            txtHireRemission.Visible = False
            GetValues()
        End If
    End Sub

    ''' <summary>
    ''' Cheque clears the cheque number on each switch to it, and OnAccount hides the paid amount
    ''' and resets it to zero in currency format. m_PaymentTypeChanged is set whatever the new value
    ''' is.
    ''' </summary>
    Private Sub optPaymentType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(optPaymentType.Value, PaymentType)
            Case PaymentType.Cash
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
            Case PaymentType.Cheque
                txtChequeNo.Visible = True
                txtChequeNo.Text = ""
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
            Case PaymentType.OnAccount
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = False
                txtTotalPaid.Visible = False
                txtTotalPaid.Text = Format(0, "Currency")
            Case PaymentType.Card
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
        End Select
        m_PaymentTypeChanged = True
        Modified = True

    End Sub


    ''' <summary>
    ''' Values other than "P", "S", "X" and "C" change no control but still set Modified. Setting a
    ''' checkbox to False here fires its CheckedChanged handler when the value actually changes,
    ''' which recalculates through GetValues.
    ''' </summary>
    Private Sub optHireType_ValueChanged(sender As Object, e As EventArgs)
        ' Hire type has changed

        Select Case optHireType.Value
            Case "P"
                lblCustomer.Visible = False
                cbxCustomer.Visible = False
                lblPayerRemission.Visible = True
                txtPayerHireRemissionDsc.Visible = True
                txtPayerHireRemission.Visible = True
                chkHireSubsidy.Checked = False
                chkHireSubsidy.Visible = True
            Case "S"
                lblCustomer.Visible = True
                lblCustomer.Text = "School:"
                cbxCustomer.Visible = True
                ' cbxCustomer's list is reloaded through ComboLookup each time the option moves to
                ' "S" or "X", and the label is set to match.
                ComboLookup.LookupSchool(cbxCustomer)
                txtPayerHireRemissionDsc.Visible = False
                lblPayerRemission.Visible = False
                txtPayerHireRemission.Visible = False
                chkHireRemission.Checked = False
                chkHireRemission.Visible = False
                chkHireSubsidy.Checked = False
                chkHireSubsidy.Visible = False
            Case "X"
                lblCustomer.Visible = True
                lblCustomer.Text = "School:"
                cbxCustomer.Visible = True
                ComboLookup.LookupSchool(cbxCustomer)
                txtPayerHireRemissionDsc.Visible = False
                lblPayerRemission.Visible = False
                txtPayerHireRemission.Visible = False
                chkHireRemission.Checked = False
                chkHireRemission.Visible = False
                chkHireSubsidy.Checked = False
                chkHireSubsidy.Visible = False
            Case "C"
                lblCustomer.Visible = True
                lblCustomer.Text = "Centre:"
                cbxCustomer.Visible = True
                ' "C" uses the centre lookup and label; the rest of its settings match "S" and
                ' "X".
                ComboLookup.LookupCentre(cbxCustomer)
                txtPayerHireRemissionDsc.Visible = False
                lblPayerRemission.Visible = False
                txtPayerHireRemission.Visible = False
                chkHireRemission.Checked = False
                chkHireRemission.Visible = False
                chkHireSubsidy.Checked = False
                chkHireSubsidy.Visible = False
        End Select

        Modified = True

    End Sub

    ''' <summary>
    ''' Like the resource combo, the rate change is recalculated only for a value from the list.
    ''' </summary>
    Private Sub cbxHireRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxHireRate.IsItemInList Then
            GetValues()
        End If

    End Sub
    Private Sub cbxHireRemission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxHireRemission.IsItemInList Then
            GetValues()
        End If
    End Sub

    ''' <summary>
    ''' The pending flag seen on entry is saved, and the Finally block resets it only if this call
    ''' set it, so a caller that had already set m_ReCalculatePending keeps it.
    ''' </summary>
    Private Sub dtStartDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frReCalculatePending As Boolean = m_ReCalculatePending
        Try
            If Not frReCalculatePending Then
                m_ReCalculatePending = True
            End If
            'Find which academic year the start date falls into, using the start month parameter
            Dim swStartMonth As Integer = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth
            Dim swYear As Short = IIf(dtStartDate.Value.Month >= swStartMonth, dtStartDate.Value.Year, dtStartDate.Value.Year - 1)
            'Use this year if not told otherwise
            If m_AcademicYearFromDate <> New Date(swYear, swStartMonth, 1) Then
                m_AcademicYearFromDate = New Date(swYear, swStartMonth, 1)
                m_AcademicYearToDate = m_AcademicYearFromDate.AddYears(1).AddDays(-1)
            End If
        Catch ex As Exception
            ' Throw rethrows with the original stack trace; the Finally block still restores the
            ' pending flag first.
            Throw
        Finally
            If Not frReCalculatePending Then
                m_ReCalculatePending = False
            End If
        End Try
        ' GetValues runs after the Finally block, so by then a flag set by this call has been
        ' cleared.
        GetValues()

    End Sub


    Private Sub dtApplicationDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        GetValues()
    End Sub

    ''' <summary>
    ''' GetValues runs before Modified is set, and it runs for both ticking and unticking.
    ''' </summary>
    Private Sub chkHireSubsidy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkHireSubsidy.Checked Then
            cbxHireSubsidy.Visible = True
            txtHireSubsidy.Visible = True
        Else
            cbxHireSubsidy.Visible = False
            txtHireSubsidy.Visible = False
        End If
        GetValues()
        Modified = True

    End Sub
    Private Sub cbxHireSubsidy_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxHireSubsidy.IsItemInList Then
            GetValues()
        End If
    End Sub

    ''' <summary>
    ''' Any exception from NewApplication is turned into a False return, so the caller learns of a
    ''' failure only from the result.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean

        Try
            ' Call this giving an empty pupil
            NewApplication()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
