Imports Tortenix.CoreV4
Imports Tortenix.DataObject

''' <summary>
''' Edits the business details of the configuration (dtoConfiguration) that reports, letters and
''' invoices print, and saves them through ConfigurationManager.
''' </summary>
Public Class frmConfiguration
    Inherits frmSingleBase

    Private m_dtoConfiguration As dtoConfiguration

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Configuration"
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        LoadConfiguration()
        For Each ctl As Control In frmBase_Fill_Panel.Controls
            If TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraTextEditor Then AddHandler ctl.TextChanged, AddressOf FormDataChanged
        Next
        AddHandler chkUseCountryInAddress.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkLogPrintedDocsInCorrespondence.CheckedChanged, AddressOf FormDataChanged
        Modified = False
    End Sub

    Private Sub LoadConfiguration()
        Using oConfigurationManager As New ConfigurationManager(Common.ConnectionKey)
            m_dtoConfiguration = oConfigurationManager.GetConfiguration()
        End Using
        With m_dtoConfiguration
            txtBusinessName.Text = .BusinessName
            txtAddressLine1.Text = .AddressLine1
            txtAddressLine2.Text = .AddressLine2
            txtTown.Text = .Town
            txtCounty.Text = .County
            txtCountry.Text = .Country
            txtPostCode.Text = .PostCode
            txtTelNo.Text = .TelNo
            txtFaxNo.Text = .FaxNo
            txtEmailAddress.Text = .EmailAddress
            txtVATNumber.Text = .VATNumber
            txtCompanyNumber.Text = .CompanyNumber
            txtCompanyRegNo.Text = .CompanyRegNo
            txtSharedLocation.Text = .SharedLocation
            chkUseCountryInAddress.Checked = .UseCountryInAddress
            chkLogPrintedDocsInCorrespondence.Checked = .LogPrintedDocsInCorrespondence
        End With
    End Sub

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Public Overrides Sub UpdateData()
        With m_dtoConfiguration
            .BusinessName = txtBusinessName.Text
            .AddressLine1 = txtAddressLine1.Text
            .AddressLine2 = txtAddressLine2.Text
            .Town = txtTown.Text
            .County = txtCounty.Text
            .Country = txtCountry.Text
            .PostCode = txtPostCode.Text
            .TelNo = txtTelNo.Text
            .FaxNo = txtFaxNo.Text
            .EmailAddress = txtEmailAddress.Text
            .VATNumber = txtVATNumber.Text
            .CompanyNumber = txtCompanyNumber.Text
            .CompanyRegNo = txtCompanyRegNo.Text
            .SharedLocation = txtSharedLocation.Text
            .UseCountryInAddress = chkUseCountryInAddress.Checked
            .LogPrintedDocsInCorrespondence = chkLogPrintedDocsInCorrespondence.Checked
        End With
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            Using oConfigurationManager As New ConfigurationManager(Common.ConnectionKey)
                oConfigurationManager.UpdateConfiguration(m_dtoConfiguration)
            End Using
            ' Reports and letters read the business details from the shared configuration.
            Common.curConfiguration = m_dtoConfiguration
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Public Overrides Function ClearForm() As Boolean
        Try
            LoadConfiguration()
            Modified = False
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
