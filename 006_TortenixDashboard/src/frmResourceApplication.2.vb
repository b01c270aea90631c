' Code-behind for a form that enters or shows a resource application. The constructor fills the
' lookup combos, sets the academic year range from the education parameters, sets the starting
' state of the payment and subsidy controls, and then shows the form. NewApplication starts from
' an empty record, displays it and opens a pupil and payer search. Display shows an existing
' record instead.
Imports System.ComponentModel
Imports System.Math

Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class frmResourceApplication
    Inherits frmInputBase

#Region "Private vars "

    Dim m_ReCalculatePending As Boolean = False
    Dim m_CustomerType As String = ""
    Private isNewApplication As Boolean = False
    Private handlersAdded As Boolean = False
    Dim m_PaymentTypeChanged As Boolean = False

#End Region

    Public Sub NewApplication()
        isNewApplication = True
        StandAloneMode = True
        ' A blank record is created before DisplayApplication so the form has something to bind
        ' to.
        m_tblResourceApplication = New Tortenix.DataObject.Models.tblResourceApplication
        DisplayApplication()

        frmSearch = New frmSearch
        ' The handler is attached before the search form is displayed, so its completion event is
        ' not missed.
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(Tortenix.Dashboard.frmSearch.SearchType.PupilAndPupilPayer, False, False)
        AddHandlers()
    End Sub

    ''' <summary>
    ''' Existing applications are marked as not new, which separates this path from NewApplication.
    ''' </summary>
    Public Sub Display(ByVal tblResourceApplication As Tortenix.DataObject.Models.tblResourceApplication, ByVal dModified As System.Delegate)
        m_tblResourceApplication = tblResourceApplication
        isNewApplication = False
        DisplayApplication()
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterResourceApplication"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        '' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupRemission(cbxHireRemission)
        ComboLookup.LookupSubsidy(cbxHireSubsidy)
        ComboLookup.LookupActivityRate(cbxHireRate, "H", False)
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
        ComboLookup.LookupSchool(cbxCustomer)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupBillingType(cbxBillingtype)
        ComboLookup.LookupDepartment(cbxDepartment)

        ' The invoice set controls show only when invoice sets are in use and invoices are created
        ' with the application.
        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseInvoiceSets _
                AndAlso ParameterFinance.tblParameterFinance(Common.ConnectionKey).CreateInvoiceWithApplication Then
            cbxInvoiceSet.Visible = True
            lblInvoiceSet.Visible = True
        Else
            cbxInvoiceSet.Visible = False
            lblInvoiceSet.Visible = False
        End If

        ComboLookup.LookupResourceGroup(cbxResource)

        ' The academic year starts in the current calendar year once the start month is reached,
        ' otherwise in the previous year. For example, with start month 9 and current month 3, the
        ' previous year is used.
        Dim startYear As Short = CType(IIf(Now.Month >= ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth,
                                           Now.Year, Now.Year - 1), Short)

        m_AcademicYearFromDate = New Date(startYear,
                                          ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)

        ' Adding one year and taking away one day gives the last day of the academic year.
        m_AcademicYearToDate = m_AcademicYearFromDate.AddYears(1).AddDays(-1)

        'default payment mode
        optPaymentType.Value = 5
        ' At the default payment type, the cheque number and total paid fields stay hidden.
        txtChequeNo.Visible = False
        lblTotalPaid.Visible = False
        txtTotalPaid.Visible = False

        txtTotalPaid.Text = Format(0, "currency")

        chkHireSubsidy.Visible = True
        cbxHireSubsidy.Visible = False

        chkHireRemission.Checked = False
        chkHireSubsidy.Checked = False

        lblCustomer.Visible = False
        cbxCustomer.Visible = False

        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseInvoiceSets _
                AndAlso ParameterFinance.tblParameterFinance(Common.ConnectionKey).CreateInvoiceWithApplication Then
            lblInvoiceSet.Visible = True
            cbxInvoiceSet.Visible = True
        End If
        txtPayerHireRemission.Visible = True
        txtPayerHireRemissionDsc.Visible = True

        ' Showing the form here makes it visible as soon as it is built, before NewApplication or
        ' Display runs.
        Me.Show()

    End Sub


End Class
