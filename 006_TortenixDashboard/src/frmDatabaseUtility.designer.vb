<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseUtility
    Inherits frmProcessBase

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
        Dim Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date to select what invoices to update", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant school to transfer from ", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Provision Type, Year and Period from the menus", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date to select what invoices to update", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant file to update the school information with", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to browse files", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant process from the list of options", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblFromDateSchedule = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDateSchedule = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlTransferSchools = New System.Windows.Forms.Panel()
        Me.cbxToSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxFromSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixProvisionType1 = New Tortenix.Dashboard.TortenixProvisionType()
        Me.lblFromDateInvoice = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDateInvoice = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblImportFile = New Infragistics.Win.Misc.UltraLabel()
        Me.txtImportFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.UltraOptionSet1 = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.lblInvalidData = New Infragistics.Win.Misc.UltraLabel()
        Me.lbInvalidData = New System.Windows.Forms.ListBox()
        Me.lblValidFields = New Infragistics.Win.Misc.UltraLabel()
        Me.lbValidColumnHeaders = New System.Windows.Forms.ListBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnSaveError = New Infragistics.Win.Misc.UltraButton()
        Me.lbImportInformation = New System.Windows.Forms.ListBox()
        Me.lblImportResult = New Infragistics.Win.Misc.UltraLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.dtpFromDateSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTransferSchools.SuspendLayout()
        CType(Me.cbxToSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFromSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDateInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraOptionSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcMain)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(922, 416)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 580)
        Me.StatusBar.Size = New System.Drawing.Size(922, 20)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.lblFromDateSchedule)
        Me.UltraTabPageControl6.Controls.Add(Me.dtpFromDateSchedule)
        Me.UltraTabPageControl6.Controls.Add(Me.pnlTransferSchools)
        Me.UltraTabPageControl6.Controls.Add(Me.TortenixProvisionType1)
        Me.UltraTabPageControl6.Controls.Add(Me.lblFromDateInvoice)
        Me.UltraTabPageControl6.Controls.Add(Me.dtpFromDateInvoice)
        Me.UltraTabPageControl6.Controls.Add(Me.lblImportFile)
        Me.UltraTabPageControl6.Controls.Add(Me.txtImportFile)
        Me.UltraTabPageControl6.Controls.Add(Me.btnBrowse)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraOptionSet1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(922, 416)
        '
        'lblFromDateSchedule
        '
        Appearance.TextHAlignAsString = "Right"
        Me.lblFromDateSchedule.Appearance = Appearance
        Me.lblFromDateSchedule.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDateSchedule.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblFromDateSchedule.Location = New System.Drawing.Point(509, 109)
        Me.lblFromDateSchedule.Name = "lblFromDateSchedule"
        Me.lblFromDateSchedule.Size = New System.Drawing.Size(88, 17)
        Me.lblFromDateSchedule.TabIndex = 82
        Me.lblFromDateSchedule.Text = "From Date:"
        '
        'dtpFromDateSchedule
        '
        Me.dtpFromDateSchedule.DateTime = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpFromDateSchedule.Location = New System.Drawing.Point(627, 107)
        Me.dtpFromDateSchedule.Name = "dtpFromDateSchedule"
        Me.dtpFromDateSchedule.Size = New System.Drawing.Size(96, 21)
        Me.dtpFromDateSchedule.TabIndex = 81
        UltraToolTipInfo.ToolTipText = "Select the relevant date to select what invoices to update"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDateSchedule, UltraToolTipInfo)
        Me.dtpFromDateSchedule.Value = New Date(2008, 10, 16, 0, 0, 0, 0)
        '
        'pnlTransferSchools
        '
        Me.pnlTransferSchools.Controls.Add(Me.cbxToSchool)
        Me.pnlTransferSchools.Controls.Add(Me.UltraLabel1)
        Me.pnlTransferSchools.Controls.Add(Me.cbxFromSchool)
        Me.pnlTransferSchools.Controls.Add(Me.UltraLabel2)
        Me.pnlTransferSchools.Location = New System.Drawing.Point(217, 136)
        Me.pnlTransferSchools.Name = "pnlTransferSchools"
        Me.pnlTransferSchools.Size = New System.Drawing.Size(575, 26)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTransferSchools, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTransferSchools.TabIndex = 80
        Me.pnlTransferSchools.Visible = False
        '
        'cbxToSchool
        '
        Me.cbxToSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxToSchool.LimitToList = True
        Me.cbxToSchool.Location = New System.Drawing.Point(339, 0)
        Me.cbxToSchool.MaxDropDownItems = 10
        Me.cbxToSchool.Name = "cbxToSchool"
        Me.cbxToSchool.Size = New System.Drawing.Size(217, 22)
        Me.cbxToSchool.TabIndex = 79
        UltraToolTipInfo1.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the list.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxToSchool, UltraToolTipInfo1)
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraLabel1.Location = New System.Drawing.Point(4, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(88, 17)
        Me.UltraLabel1.TabIndex = 77
        Me.UltraLabel1.Text = "From School:"
        '
        'cbxFromSchool
        '
        Me.cbxFromSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxFromSchool.LimitToList = True
        Me.cbxFromSchool.Location = New System.Drawing.Point(98, 1)
        Me.cbxFromSchool.MaxDropDownItems = 10
        Me.cbxFromSchool.Name = "cbxFromSchool"
        Me.cbxFromSchool.Size = New System.Drawing.Size(217, 22)
        Me.cbxFromSchool.TabIndex = 75
        UltraToolTipInfo6.ToolTipText = "Select the relevant school to transfer from "
        UltraToolTipInfo6.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFromSchool, UltraToolTipInfo6)
        '
        'UltraLabel2
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraLabel2.Location = New System.Drawing.Point(312, 5)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(24, 17)
        Me.UltraLabel2.TabIndex = 78
        Me.UltraLabel2.Text = "To:"
        '
        'TortenixProvisionType1
        '
        Me.TortenixProvisionType1.AdhocDateRangeRequired = False
        Me.TortenixProvisionType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixProvisionType1.Location = New System.Drawing.Point(505, 23)
        Me.TortenixProvisionType1.Name = "TortenixProvisionType1"
        Me.TortenixProvisionType1.PeriodYear = 0
        Me.TortenixProvisionType1.ProvisionPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.ProvisionPeriodType = "T"
        Me.TortenixProvisionType1.ProvisionType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.Size = New System.Drawing.Size(354, 80)
        Me.TortenixProvisionType1.TabIndex = 74
        UltraToolTipInfo4.ToolTipText = "Select the relevant Provision Type, Year and Period from the menus"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixProvisionType1, UltraToolTipInfo4)
        '
        'lblFromDateInvoice
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblFromDateInvoice.Appearance = Appearance3
        Me.lblFromDateInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDateInvoice.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblFromDateInvoice.Location = New System.Drawing.Point(305, 86)
        Me.lblFromDateInvoice.Name = "lblFromDateInvoice"
        Me.lblFromDateInvoice.Size = New System.Drawing.Size(88, 17)
        Me.lblFromDateInvoice.TabIndex = 17
        Me.lblFromDateInvoice.Text = "From Date:"
        '
        'dtpFromDateInvoice
        '
        Me.dtpFromDateInvoice.DateTime = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpFromDateInvoice.Location = New System.Drawing.Point(399, 82)
        Me.dtpFromDateInvoice.Name = "dtpFromDateInvoice"
        Me.dtpFromDateInvoice.Size = New System.Drawing.Size(96, 21)
        Me.dtpFromDateInvoice.TabIndex = 18
        UltraToolTipInfo5.ToolTipText = "Select the relevant date to select what invoices to update"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDateInvoice, UltraToolTipInfo5)
        Me.dtpFromDateInvoice.Value = New Date(2008, 10, 16, 0, 0, 0, 0)
        '
        'lblImportFile
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblImportFile.Appearance = Appearance4
        Me.lblImportFile.Location = New System.Drawing.Point(229, 113)
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Size = New System.Drawing.Size(79, 23)
        Me.lblImportFile.TabIndex = 19
        Me.lblImportFile.Text = "Import File:"
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(314, 109)
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.ReadOnly = True
        Me.txtImportFile.Size = New System.Drawing.Size(273, 21)
        Me.txtImportFile.TabIndex = 20
        UltraToolTipInfo3.ToolTipText = "Enter the relevant file to update the school information with"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtImportFile, UltraToolTipInfo3)
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(595, 108)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 23)
        Me.btnBrowse.TabIndex = 21
        Me.btnBrowse.Text = "..."
        UltraToolTipInfo2.ToolTipText = "Click to browse files"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnBrowse, UltraToolTipInfo2)
        '
        'UltraOptionSet1
        '
        Me.UltraOptionSet1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraOptionSet1.CheckedIndex = 0
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = CType(0, Object)
        ValueListItem1.DisplayText = "Clear SLA Agreed date on all Schools"
        ValueListItem2.DataValue = CType(1, Object)
        ValueListItem2.DisplayText = "Update Schedule and Teacher Durations based on Pupil Durations for Payer Billed " &
    "lessons"
        ValueListItem3.DataValue = CType(2, Object)
        ValueListItem3.DisplayText = "Update Invoices with Ledger Codes"
        ValueListItem4.DataValue = CType(3, Object)
        ValueListItem4.DisplayText = "Update School Information"
        ValueListItem5.DataValue = "4"
        ValueListItem5.DisplayText = "Transfer Schools"
        Me.UltraOptionSet1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.UltraOptionSet1.ItemSpacingVertical = 12
        Me.UltraOptionSet1.Location = New System.Drawing.Point(32, 28)
        Me.UltraOptionSet1.Name = "UltraOptionSet1"
        Me.UltraOptionSet1.Size = New System.Drawing.Size(719, 152)
        Me.UltraOptionSet1.TabIndex = 16
        Me.UltraOptionSet1.Text = "Clear SLA Agreed date on all Schools"
        UltraToolTipInfo7.ToolTipText = "Select the relevant process from the list of options"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraOptionSet1, UltraToolTipInfo7)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.btnSave)
        Me.UltraTabPageControl4.Controls.Add(Me.lblInvalidData)
        Me.UltraTabPageControl4.Controls.Add(Me.lbInvalidData)
        Me.UltraTabPageControl4.Controls.Add(Me.lblValidFields)
        Me.UltraTabPageControl4.Controls.Add(Me.lbValidColumnHeaders)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(922, 416)
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(598, 386)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 24)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Save Errors"
        '
        'lblInvalidData
        '
        Me.lblInvalidData.Location = New System.Drawing.Point(152, 3)
        Me.lblInvalidData.Name = "lblInvalidData"
        Me.lblInvalidData.Size = New System.Drawing.Size(322, 21)
        Me.lblInvalidData.TabIndex = 8
        Me.lblInvalidData.Text = "Warnings / Errors"
        '
        'lbInvalidData
        '
        Me.lbInvalidData.ForeColor = System.Drawing.Color.Red
        Me.lbInvalidData.FormattingEnabled = True
        Me.lbInvalidData.Location = New System.Drawing.Point(152, 30)
        Me.lbInvalidData.Name = "lbInvalidData"
        Me.lbInvalidData.Size = New System.Drawing.Size(736, 342)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbInvalidData, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbInvalidData.TabIndex = 7
        '
        'lblValidFields
        '
        Me.lblValidFields.Location = New System.Drawing.Point(7, 3)
        Me.lblValidFields.Name = "lblValidFields"
        Me.lblValidFields.Size = New System.Drawing.Size(139, 21)
        Me.lblValidFields.TabIndex = 4
        Me.lblValidFields.Text = "Valid Column Headers"
        '
        'lbValidColumnHeaders
        '
        Me.lbValidColumnHeaders.ForeColor = System.Drawing.Color.Blue
        Me.lbValidColumnHeaders.FormattingEnabled = True
        Me.lbValidColumnHeaders.Location = New System.Drawing.Point(7, 30)
        Me.lbValidColumnHeaders.Name = "lbValidColumnHeaders"
        Me.lbValidColumnHeaders.Size = New System.Drawing.Size(139, 342)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbValidColumnHeaders, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbValidColumnHeaders.TabIndex = 3
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.btnSaveError)
        Me.UltraTabPageControl5.Controls.Add(Me.lbImportInformation)
        Me.UltraTabPageControl5.Controls.Add(Me.lblImportResult)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(922, 416)
        '
        'btnSaveError
        '
        Me.btnSaveError.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveError.Location = New System.Drawing.Point(585, 386)
        Me.btnSaveError.Name = "btnSaveError"
        Me.btnSaveError.Size = New System.Drawing.Size(88, 24)
        Me.btnSaveError.TabIndex = 10
        Me.btnSaveError.Text = "Save Errors"
        '
        'lbImportInformation
        '
        Me.lbImportInformation.ForeColor = System.Drawing.Color.Blue
        Me.lbImportInformation.FormattingEnabled = True
        Me.lbImportInformation.Location = New System.Drawing.Point(7, 32)
        Me.lbImportInformation.Name = "lbImportInformation"
        Me.lbImportInformation.Size = New System.Drawing.Size(881, 342)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbImportInformation, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbImportInformation.TabIndex = 4
        '
        'lblImportResult
        '
        Me.lblImportResult.AutoSize = True
        Me.lblImportResult.Location = New System.Drawing.Point(7, 3)
        Me.lblImportResult.Name = "lblImportResult"
        Me.lblImportResult.Size = New System.Drawing.Size(71, 14)
        Me.lblImportResult.TabIndex = 3
        Me.lblImportResult.Text = "Import Result"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Excel 97-2003 Workbook|*.xls"
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl4)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl5)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl6)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(922, 416)
        Me.tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.tcMain.TabIndex = 16
        UltraTab1.Key = "UtilityOptions"
        UltraTab1.TabPage = Me.UltraTabPageControl6
        UltraTab1.Text = "tab1"
        UltraTab2.Key = "ValidationResults"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "tab4"
        UltraTab3.Key = "ImportResults"
        UltraTab3.TabPage = Me.UltraTabPageControl5
        UltraTab3.Text = "tab5"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(922, 416)
        '
        'frmDatabaseUtility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 600)
        Me.Name = "frmDatabaseUtility"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Database Utility"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.dtpFromDateSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTransferSchools.ResumeLayout(False)
        Me.pnlTransferSchools.PerformLayout()
        CType(Me.cbxToSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFromSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDateInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraOptionSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblInvalidData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbInvalidData As System.Windows.Forms.ListBox
    Friend WithEvents lblValidFields As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbValidColumnHeaders As System.Windows.Forms.ListBox
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnSaveError As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lbImportInformation As System.Windows.Forms.ListBox
    Friend WithEvents lblImportResult As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblFromDateInvoice As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDateInvoice As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblImportFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtImportFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraOptionSet1 As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TortenixProvisionType1 As Tortenix.Dashboard.TortenixProvisionType
    Friend WithEvents pnlTransferSchools As Panel
    Friend WithEvents cbxToSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxFromSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDateSchedule As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDateSchedule As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
