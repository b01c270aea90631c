Imports System.ComponentModel
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
''' <summary>
''' Raises the internal bills of the schools billed internally (billing method I) for the chosen
''' billing type, year and period, as frmRaiseSchoolInvoice raises the invoices of the others.
''' </summary>
Public Class frmProcessInternalSchoolBill

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ProcessBill"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Dim FIN As tblParameterFinance = ParameterFinance.tblParameterFinance(ConnectionKey)
        Dim Edu As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

        txtBillingTitle.Text = FIN.SchoolInvoiceTitle
        dtpProcessDate.Value = Now.Date
        TortenixBillingType1.Display()
        If Edu.UseResources = False Then
            chkInstrumentHire.Checked = False
            chkInstrumentHire.Visible = False
        End If
    End Sub

    Private Sub frmProcessInternalSchoolBill_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        With Options
            .Add(String.Format("ProvisionType : {0}", TortenixBillingType1.BillingTypeDsc))
            .Add(String.Format("ProvisionPeriodYear : {0}", TortenixBillingType1.PeriodYear))
            .Add(String.Format("ProvisionPeriod : {0}", TortenixBillingType1.BillingPeriodDsc))
            .Add(String.Format("Include Tuition? {0}", IIf(chkTuition.Checked = True, "Y", "N")))
            .Add(String.Format("Include Hire? {0}", IIf(chkInstrumentHire.Checked = True, "Y", "N")))
            .Add(String.Format("Process Date: {0}", Format(dtpProcessDate.Value, "dd-MMM-yyyy")))
            .Add(String.Format("Billing Title: {0}", txtBillingTitle.Text))
        End With
    End Sub

    Public Overrides Function StartProcess() As Boolean
        Dim Edu As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)
        Dim FIN As tblParameterFinance = ParameterFinance.tblParameterFinance(ConnectionKey)

        ' The VAT code is chosen as for school invoices: the finance parameter's code when schools
        ' are charged VAT, otherwise the first zero-rate code.
        Dim VatID As Guid = Guid.Empty
        If FIN.ApplyVatToSchools <> 0 Then
            VatID = FIN.VatCode
        Else
            Dim VatLookup As BindingList(Of DataObject.dtoVatCodeLookup)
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
                ShowMessage("You parameters are set to not apply VAT to school charges.  You therefore need to create a Zero rate VAT account before you can process bills", "Process Validation")
                Return False
            End If
        End If

        Dim NumberRaised As Integer = 0
        Dim ct As Integer = 0
        Using DL As New DLInvoice(ConnectionKey)
            Dim SchList As List(Of Guid) = DL.GetSchoolListForRaiseInvoices(chkTuition.Checked, chkInstrumentHire.Checked, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, Edu.StartAcademicYearMonth, "I")
            setProgressMaximum(SchList.Count)
            Using mgrInternalBilling As New InternalBilling(ConnectionKey)
                For Each school In SchList
                    ct += 1
                    setStatusText(String.Format("Processing Bills {0}/{1} Please Wait...", ct, SchList.Count))
                    setProgressValue(ct)
                    NumberRaised += mgrInternalBilling.ProcessInternalBilling(UpdateContext, school, chkTuition.Checked, chkInstrumentHire.Checked, txtBillingTitle.Text, CDate(dtpProcessDate.Value).Date, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, VatID, CurrenttblUser.UserID, Edu.StartAcademicYearMonth, CByte(FIN.PaymentPeriod), FIN.incTeacherNameOnSchoolInvoices)
                Next
            End Using
        End Using

        If NumberRaised = 0 Then
            ShowMessage("There are no items to bill", "Process Internal Billing")
        Else
            ShowMessage("Processing of internal school bills is complete - " & NumberRaised & " bills produced", "Process Internal Billing")
        End If
        setStatusText("Process Complete")

        Return True
    End Function

End Class
