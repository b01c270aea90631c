<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguration
    Inherits Tortenix.Dashboard.frmSingleBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBusinessName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBusinessName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAddressLine1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAddressLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAddressLine2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAddressLine2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTown = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTown = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblCounty = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCounty = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblCountry = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCountry = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPostCode = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPostCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFaxNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFaxNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEmailAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblVATNumber = New Infragistics.Win.Misc.UltraLabel()
        Me.txtVATNumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblCompanyNumber = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCompanyNumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblCompanyRegNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCompanyRegNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSharedLocation = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSharedLocation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkUseCountryInAddress = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkLogPrintedDocsInCorrespondence = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBusinessName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBusinessName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAddressLine1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAddressLine1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAddressLine2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAddressLine2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTown)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTown)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCounty)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCounty)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCountry)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCountry)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPostCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPostCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTelNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTelNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFaxNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFaxNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEmailAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEmailAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATNumber)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtVATNumber)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCompanyNumber)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCompanyNumber)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCompanyRegNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCompanyRegNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSharedLocation)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSharedLocation)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkUseCountryInAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkLogPrintedDocsInCorrespondence)
        '
        'lblBusinessName
        '
        Me.lblBusinessName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBusinessName.Location = New System.Drawing.Point(20, 20)
        Me.lblBusinessName.Name = "lblBusinessName"
        Me.lblBusinessName.Size = New System.Drawing.Size(120, 23)
        Me.lblBusinessName.TabIndex = 0
        Me.lblBusinessName.Text = "Business name"
        '
        'txtBusinessName
        '
        Me.txtBusinessName.Location = New System.Drawing.Point(146, 16)
        Me.txtBusinessName.Name = "txtBusinessName"
        Me.txtBusinessName.Size = New System.Drawing.Size(300, 21)
        Me.txtBusinessName.TabIndex = 1
        '
        'lblAddressLine1
        '
        Me.lblAddressLine1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAddressLine1.Location = New System.Drawing.Point(20, 47)
        Me.lblAddressLine1.Name = "lblAddressLine1"
        Me.lblAddressLine1.Size = New System.Drawing.Size(120, 23)
        Me.lblAddressLine1.TabIndex = 2
        Me.lblAddressLine1.Text = "Address"
        '
        'txtAddressLine1
        '
        Me.txtAddressLine1.Location = New System.Drawing.Point(146, 43)
        Me.txtAddressLine1.Name = "txtAddressLine1"
        Me.txtAddressLine1.Size = New System.Drawing.Size(300, 21)
        Me.txtAddressLine1.TabIndex = 3
        '
        'lblAddressLine2
        '
        Me.lblAddressLine2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAddressLine2.Location = New System.Drawing.Point(20, 74)
        Me.lblAddressLine2.Name = "lblAddressLine2"
        Me.lblAddressLine2.Size = New System.Drawing.Size(120, 23)
        Me.lblAddressLine2.TabIndex = 4
        Me.lblAddressLine2.Text = ""
        '
        'txtAddressLine2
        '
        Me.txtAddressLine2.Location = New System.Drawing.Point(146, 70)
        Me.txtAddressLine2.Name = "txtAddressLine2"
        Me.txtAddressLine2.Size = New System.Drawing.Size(300, 21)
        Me.txtAddressLine2.TabIndex = 5
        '
        'lblTown
        '
        Me.lblTown.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTown.Location = New System.Drawing.Point(20, 101)
        Me.lblTown.Name = "lblTown"
        Me.lblTown.Size = New System.Drawing.Size(120, 23)
        Me.lblTown.TabIndex = 6
        Me.lblTown.Text = "Town"
        '
        'txtTown
        '
        Me.txtTown.Location = New System.Drawing.Point(146, 97)
        Me.txtTown.Name = "txtTown"
        Me.txtTown.Size = New System.Drawing.Size(300, 21)
        Me.txtTown.TabIndex = 7
        '
        'lblCounty
        '
        Me.lblCounty.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCounty.Location = New System.Drawing.Point(20, 128)
        Me.lblCounty.Name = "lblCounty"
        Me.lblCounty.Size = New System.Drawing.Size(120, 23)
        Me.lblCounty.TabIndex = 8
        Me.lblCounty.Text = "County"
        '
        'txtCounty
        '
        Me.txtCounty.Location = New System.Drawing.Point(146, 124)
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.Size = New System.Drawing.Size(300, 21)
        Me.txtCounty.TabIndex = 9
        '
        'lblCountry
        '
        Me.lblCountry.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCountry.Location = New System.Drawing.Point(20, 155)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(120, 23)
        Me.lblCountry.TabIndex = 10
        Me.lblCountry.Text = "Country"
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(146, 151)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(300, 21)
        Me.txtCountry.TabIndex = 11
        '
        'lblPostCode
        '
        Me.lblPostCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPostCode.Location = New System.Drawing.Point(20, 182)
        Me.lblPostCode.Name = "lblPostCode"
        Me.lblPostCode.Size = New System.Drawing.Size(120, 23)
        Me.lblPostCode.TabIndex = 12
        Me.lblPostCode.Text = "Post code"
        '
        'txtPostCode
        '
        Me.txtPostCode.Location = New System.Drawing.Point(146, 178)
        Me.txtPostCode.Name = "txtPostCode"
        Me.txtPostCode.Size = New System.Drawing.Size(300, 21)
        Me.txtPostCode.TabIndex = 13
        '
        'lblTelNo
        '
        Me.lblTelNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTelNo.Location = New System.Drawing.Point(20, 209)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(120, 23)
        Me.lblTelNo.TabIndex = 14
        Me.lblTelNo.Text = "Telephone"
        '
        'txtTelNo
        '
        Me.txtTelNo.Location = New System.Drawing.Point(146, 205)
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(300, 21)
        Me.txtTelNo.TabIndex = 15
        '
        'lblFaxNo
        '
        Me.lblFaxNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFaxNo.Location = New System.Drawing.Point(20, 236)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(120, 23)
        Me.lblFaxNo.TabIndex = 16
        Me.lblFaxNo.Text = "Fax"
        '
        'txtFaxNo
        '
        Me.txtFaxNo.Location = New System.Drawing.Point(146, 232)
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.txtFaxNo.Size = New System.Drawing.Size(300, 21)
        Me.txtFaxNo.TabIndex = 17
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblEmailAddress.Location = New System.Drawing.Point(20, 263)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(120, 23)
        Me.lblEmailAddress.TabIndex = 18
        Me.lblEmailAddress.Text = "Email"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Location = New System.Drawing.Point(146, 259)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(300, 21)
        Me.txtEmailAddress.TabIndex = 19
        '
        'lblVATNumber
        '
        Me.lblVATNumber.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblVATNumber.Location = New System.Drawing.Point(20, 290)
        Me.lblVATNumber.Name = "lblVATNumber"
        Me.lblVATNumber.Size = New System.Drawing.Size(120, 23)
        Me.lblVATNumber.TabIndex = 20
        Me.lblVATNumber.Text = "VAT number"
        '
        'txtVATNumber
        '
        Me.txtVATNumber.Location = New System.Drawing.Point(146, 286)
        Me.txtVATNumber.Name = "txtVATNumber"
        Me.txtVATNumber.Size = New System.Drawing.Size(300, 21)
        Me.txtVATNumber.TabIndex = 21
        '
        'lblCompanyNumber
        '
        Me.lblCompanyNumber.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCompanyNumber.Location = New System.Drawing.Point(20, 317)
        Me.lblCompanyNumber.Name = "lblCompanyNumber"
        Me.lblCompanyNumber.Size = New System.Drawing.Size(120, 23)
        Me.lblCompanyNumber.TabIndex = 22
        Me.lblCompanyNumber.Text = "Company number"
        '
        'txtCompanyNumber
        '
        Me.txtCompanyNumber.Location = New System.Drawing.Point(146, 313)
        Me.txtCompanyNumber.Name = "txtCompanyNumber"
        Me.txtCompanyNumber.Size = New System.Drawing.Size(300, 21)
        Me.txtCompanyNumber.TabIndex = 23
        '
        'lblCompanyRegNo
        '
        Me.lblCompanyRegNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCompanyRegNo.Location = New System.Drawing.Point(20, 344)
        Me.lblCompanyRegNo.Name = "lblCompanyRegNo"
        Me.lblCompanyRegNo.Size = New System.Drawing.Size(120, 23)
        Me.lblCompanyRegNo.TabIndex = 24
        Me.lblCompanyRegNo.Text = "Company reg. no."
        '
        'txtCompanyRegNo
        '
        Me.txtCompanyRegNo.Location = New System.Drawing.Point(146, 340)
        Me.txtCompanyRegNo.Name = "txtCompanyRegNo"
        Me.txtCompanyRegNo.Size = New System.Drawing.Size(300, 21)
        Me.txtCompanyRegNo.TabIndex = 25
        '
        'lblSharedLocation
        '
        Me.lblSharedLocation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSharedLocation.Location = New System.Drawing.Point(20, 371)
        Me.lblSharedLocation.Name = "lblSharedLocation"
        Me.lblSharedLocation.Size = New System.Drawing.Size(120, 23)
        Me.lblSharedLocation.TabIndex = 26
        Me.lblSharedLocation.Text = "Shared location"
        '
        'txtSharedLocation
        '
        Me.txtSharedLocation.Location = New System.Drawing.Point(146, 367)
        Me.txtSharedLocation.Name = "txtSharedLocation"
        Me.txtSharedLocation.Size = New System.Drawing.Size(300, 21)
        Me.txtSharedLocation.TabIndex = 27
        '
        'chkUseCountryInAddress
        '
        Me.chkUseCountryInAddress.Location = New System.Drawing.Point(146, 394)
        Me.chkUseCountryInAddress.Name = "chkUseCountryInAddress"
        Me.chkUseCountryInAddress.Size = New System.Drawing.Size(300, 20)
        Me.chkUseCountryInAddress.TabIndex = 28
        Me.chkUseCountryInAddress.Text = "Use country in address"
        '
        'chkLogPrintedDocsInCorrespondence
        '
        Me.chkLogPrintedDocsInCorrespondence.Location = New System.Drawing.Point(146, 420)
        Me.chkLogPrintedDocsInCorrespondence.Name = "chkLogPrintedDocsInCorrespondence"
        Me.chkLogPrintedDocsInCorrespondence.Size = New System.Drawing.Size(300, 20)
        Me.chkLogPrintedDocsInCorrespondence.TabIndex = 29
        Me.chkLogPrintedDocsInCorrespondence.Text = "Log printed documents in correspondence"
        '
        'frmConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 560)
        Me.Name = "frmConfiguration"
        Me.Text = "Configuration"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBusinessName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBusinessName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAddressLine1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAddressLine1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAddressLine2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAddressLine2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTown As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTown As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCounty As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCounty As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCountry As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCountry As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPostCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPostCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFaxNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFaxNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEmailAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmailAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblVATNumber As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtVATNumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCompanyNumber As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCompanyNumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCompanyRegNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCompanyRegNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSharedLocation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSharedLocation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkUseCountryInAddress As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkLogPrintedDocsInCorrespondence As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
