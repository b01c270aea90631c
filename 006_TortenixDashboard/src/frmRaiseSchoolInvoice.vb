' Raises school invoices for one billing period in a single run, as a process form built on
' frmProcessBase. The constructor fills the invoice-set list and sets defaults from the finance
' and education parameters. GetProcessOptions reports the chosen settings as text lines.
' StartProcess builds the period text and picks a VAT code and an invoice set. It then asks
' DLInvoice for the schools due for invoicing and raises an invoice for each one in turn, updating
' progress as it goes.
Imports System.ComponentModel
Imports System.Guid
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
Imports Newtonsoft.Json
Public Class frmRaiseSchoolInvoice : Inherits frmProcessBase
    ''' <summary>
    ''' Set by StartProcess, from either the combo selection or its first row, and passed unchanged
    ''' to every RaiseSchoolInvoice call in that run.
    ''' </summary>
    Private InvoiceSetId As Guid

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "RaiseSchoolInvoice"
    End Sub

    Public Sub New()
        InitializeComponent()
        ' When invoice sets are turned off, StartProcess treats the first row of this combo as the
        ' default set.
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
        Dim FIN As tblParameterFinance = ParameterFinance.tblParameterFinance(ConnectionKey)
        Dim Edu As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

        '-----------------------------------
        'Populate UI with default values
        txtInvoiceTitle.Text = FIN.SchoolInvoiceTitle
        TortenixBillingType1.Display()
        ' When resources are off, hire is unticked and the Include group is hidden, so the run
        ' starts with hire excluded.
        If Edu.UseResources = False Then
            chkInstrumentHire.Checked = False
            gbxInclude.Visible = False
        End If
    End Sub
    Public Overrides Sub GetProcessOptions(ByRef Options As System.Collections.Generic.List(Of String))

        With Options
            ' Each entry is one label-and-value line, and the Y/N flags reflect the checkbox
            ' states at the moment of the call.
            .Add(String.Format("ProvisionType : {0}", TortenixBillingType1.BillingTypeDsc))
            .Add(String.Format("ProvisionPeriodYear : {0}", TortenixBillingType1.PeriodYear))
            .Add(String.Format("ProvisionPeriod : {0}", TortenixBillingType1.BillingPeriodDsc))
            .Add(String.Format("Include Tuition? {0}", IIf(chkTuition.Checked = True, "Y", "N")))
            .Add(String.Format("Include Hire? {0}", IIf(chkInstrumentHire.Checked = True, "Y", "N")))
            .Add(String.Format("Invoice Date: {0}", Format(dtpInvoiceDate.Value, "dd-MMM-yyyy")))
            .Add(String.Format("Invoice Title: {0}", txtInvoiceTitle.Text))
        End With
    End Sub
    Public Overrides Function StartProcess() As Boolean
        ' The radio buttons are checked in order and a later match overwrites an earlier one; if
        ' none is checked the text stays empty. For example, option 2 with year 2023 and period
        ' "Autumn" gives "For Academic Year 2023 Autumn Term".
        Dim PeriodText As String = ""
        If rbPeriodText1.Checked = True Then
            PeriodText = String.Format("For the period {0} to {1}", Format(TortenixBillingType1.BillingPeriodFromDate, "dd-MMM-yyyy"), Format(TortenixBillingType1.BillingPeriodToDate, "dd-MMM-yyyy"))
        End If
        If rbPeriodText2.Checked = True Then
            PeriodText = "For Academic Year " & TortenixBillingType1.PeriodYear & " " & TortenixBillingType1.BillingPeriodDsc & " Term"
        End If
        If rbPeriodText3.Checked = True Then
            PeriodText = TortenixBillingType1.PeriodYear & " " & TortenixBillingType1.BillingPeriodDsc & " Term"
        End If
        If rbPeriodText4.Checked = True Then
            If rbPeriodText4.Checked = True Then
                PeriodText = txtUserSpec.Text
            End If
        End If
        Dim Edu As New tblParameterEducation
        Edu = ParameterEducation.tblParameterEducation(ConnectionKey)
        Dim FIN As New tblParameterFinance
        FIN = ParameterFinance.tblParameterFinance(ConnectionKey)

        Dim FinanceParams As tblParameterFinance = ParameterFinance.tblParameterFinance(ConnectionKey)

        ' If VAT applies to schools, the finance VAT code is used. Otherwise the first zero-rate
        ' code in lookup order is used, and the process stops and returns False when no such code
        ' exists.
        Dim VatID As Guid = Guid.Empty
        If FinanceParams.ApplyVatToSchools <> 0 Then
            VatID = FinanceParams.VatCode
        Else
            Dim VatLookup As New BindingList(Of DataObject.dtoVatCodeLookup)
            Using VAt As New VATCode(ConnectionKey)
                VatLookup = New BindingList(Of DataObject.dtoVatCodeLookup)(VAt.VatCodeLookup(False, ""))
            End Using

            For Each VatCode In VatLookup
                If VatCode.VatRate = 0 Then
                    VatID = VatCode.ID
                    Exit For
                End If
            Next
            If VatID = Guid.Empty Then
                ShowMessage("You parameters are set to not apply VAT to school charges.  You therefore need to create a Zero rate VAT account before you can process invoices", "Process Validation")
                Return False
            End If
        End If


        Dim selectedID As Guid
        ' With invoice sets on, the user's pick is used. Otherwise the first combo row is used,
        ' and an exception is thrown if the combo is empty.
        If FIN.UseInvoiceSets = True Then
            selectedID = cbxInvoiceSet.Value
            InvoiceSetId = selectedID
        Else
            'else use default invoice set

            If cbxInvoiceSet.Rows.Count = 0 Then
                Throw New Exception("No 'Default Invoice Set' record is available")

            End If
            selectedID = cbxInvoiceSet.Rows(0).ListObject.ID
            InvoiceSetId = selectedID
        End If



        Dim incPupilNames As Boolean = FIN.IncPupilNamesOnSubsidy




        ' The wait cursor, spinner and progress display stay active for the whole school loop and
        ' are reset after it ends.
        Cursor = Cursors.WaitCursor
        StartCircle()
        ProgressStart("Raising Invoices", False)

        Dim NumberRaised As Integer = 0
        Dim ct As Integer = 0
        Using DL As New DLInvoice(ConnectionKey)
            ' The school list is filtered by the tuition and hire flags, the billing type, the
            ' period and the academic-year start month.
            Dim SchList As List(Of Guid) = DL.GetSchoolListForRaiseInvoices(chkTuition.Checked, chkInstrumentHire.Checked, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, Edu.StartAcademicYearMonth)

            For Each school In SchList
                ct = ct + 1
                UpdateProgress("Raising Invoices", ct, SchList.Count)
                ' Each call returns a count that is added to the total. For example, three schools
                ' returning 2, 0 and 1 give 3. A total of zero shows the no-items message instead.
                NumberRaised = NumberRaised + DL.RaiseSchoolInvoice(UpdateContext, school, chkTuition.Checked, chkInstrumentHire.Checked, dtpInvoiceDate.Value.Date, txtInvoiceTitle.Text, PeriodText, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, Edu.StartAcademicYearMonth, VatID, FIN.incTeacherNameOnSchoolInvoices, FIN.PaymentPeriod, chkSubsidy.Checked, InvoiceSetId, incPupilNames)
            Next
        End Using
        StopCircle()
        ProgressStopAutoDisplay()
        Me.Cursor = Cursors.Default
        If NumberRaised = 0 Then
            ShowMessage("There are no items to invoice", "Raise Invoices")
        Else
            ShowMessage("Raising of School Invoices is complete - " & NumberRaised & " invoices produced", "Raise Invoices")
        End If
        StopCircle()
        setStatusText("Process Complete")

        Return True
    End Function

    Private Sub UpdateProgress(ByVal StatusText As String, ByVal NumberRaised As Integer, ByVal TotalToRaise As Integer)
        Me.StatusText = String.Format("{0} {1}/{2} Please Wait...", StatusText, NumberRaised, TotalToRaise)
        If TotalToRaise > 0 Then
            ' VB's / operator divides as floating point, so school 1 of 3 gives 33.3 before the
            ' value reaches ProgressValue. The guard above prevents a division by zero.
            ProgressValue = (NumberRaised / TotalToRaise) * 100
        Else
            ProgressValue = 0
        End If
    End Sub


    Private Sub frmRaiseSchoolInvoices_Load(sender As Object, e As EventArgs)

        InitialiseFunction()

    End Sub

    Private Sub DLInvoice_Progress(ByVal CurValue As Integer)
        ' A value of zero starts a fresh progress display and calls DoEvents so the screen
        ' repaints. Any other value sets the progress directly.
        If CurValue = 0 Then

            ProgressStart("Updating database - Please wait....", False)
            StartCircle()

            ProgressStartAutoDisplay()
            Application.DoEvents()
        Else
            ProgressValue = CurValue
        End If

    End Sub

    Private Sub rbPeriodText4_CheckedChanged(sender As Object, e As EventArgs) Handles rbPeriodText4.CheckedChanged
        ' The free-text box is shown only while option 4 is selected, and StartProcess reads it
        ' only in that case.
        If rbPeriodText4.Checked = True Then
            txtUserSpec.Visible = True
        Else
            txtUserSpec.Visible = False
        End If

    End Sub

    Private Sub chkTuition_CheckedChanged(sender As Object, e As EventArgs) Handles chkTuition.CheckedChanged
        ' Subsidy follows tuition, hidden and unticked when tuition is off. Re-ticking tuition
        ' also re-ticks subsidy, overriding any earlier choice.
        chkSubsidy.Visible = chkTuition.Checked
        chkSubsidy.Checked = chkTuition.Checked
    End Sub
End Class
