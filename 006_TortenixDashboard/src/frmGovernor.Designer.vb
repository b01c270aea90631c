<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGovernor
    Inherits frmRecordCardBase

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
        components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim one As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Purchased", Infragistics.Win.DefaultableBoolean.[Default])
        Dim two As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's email address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim three As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's email address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim four As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "DBS Check Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim five As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "DBS Check Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim six As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Completed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim seven As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Submitted", Infragistics.Win.DefaultableBoolean.[Default])
        Dim eight As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Completed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim nine As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Submitted", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ten As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Ethic group from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim eleven As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's email address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim twelve As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's email address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim thirteen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's telephone number", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim fourteen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's telephone number", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim fifteen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's mobile number", Infragistics.Win.ToolTipImage.[Default], "Mobile Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim sixteen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's full address", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[True])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim seventeen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's telephone number", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim eighteen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's email address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim nineteen As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's telephone number", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim twenty As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's full address", Infragistics.Win.ToolTipImage.[Default], "Governor's Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim twentyone As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's email address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim twentytwo As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the Governor's mobile number", Infragistics.Win.ToolTipImage.[Default], "Mobile Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblCommitteeMember", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CommitteeMemberID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CommitteeID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CommitteeMemberTypeID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishDate")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCommittee")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCommitteeMemberType")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim five_one As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil's Date Of Birth", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Gender As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the teacher's gender.", Infragistics.Win.ToolTipImage.[Default], "Gender", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Gender_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the teacher's gender.", Infragistics.Win.ToolTipImage.[Default], "Gender", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.cbxCommittee = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxCommitteeMemberType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.tabResourceDetail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtOccupation = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtDBSCheckRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel
        Me.dtpDBSCheckSubmitted = New TortenixDatePicker
        Me.dtpDBSCheck = New TortenixDatePicker
        Me.lblPoliceCheckSubmit = New Infragistics.Win.Misc.UltraLabel
        Me.chkEthnicGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxEthnicGroup = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtWorkEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblWorkEmail = New Infragistics.Win.Misc.UltraLabel
        Me.lblLandline2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtLandline2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkImpairment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtMobile1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtAddress = New TortenixAddress
        Me.lblLandLine1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtLandLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel
        Me.lblMobile1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtDisability = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblDisability = New Infragistics.Win.Misc.UltraLabel
        Me.lblImpairment = New Infragistics.Win.Misc.UltraLabel
        Me.lblDisabilityNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtDisabilityNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblDisabled = New Infragistics.Win.Misc.UltraLabel
        Me.chkDisability = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblNINo = New Infragistics.Win.Misc.UltraLabel
        Me.txtNINo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tabHireLoan = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovAppointment1 = New TortenixGovAppointment
        Me._tabHireLoan_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabHireLoan_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabHireLoan_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovMeeting1 = New TortenixGovMeeting
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovDisclosureDoc1 = New TortenixGovDisclosureDoc
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovApplication1 = New TortenixGovApplication
        Me.tabCommittees = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.dgCommittees = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsCommittees = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixCustomerNotes1 = New TortenixContactActivity
        Me.tabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtNotes = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.dtpDOB = New TortenixDatePicker
        Me.lblDOB = New Infragistics.Win.Misc.UltraLabel
        Me.rdoFemale = New System.Windows.Forms.RadioButton
        Me.rdoMale = New System.Windows.Forms.RadioButton
        Me.tabDetail = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TortenixName1 = New Tortenix.CoreV4.TortenixName
        Me.lblName = New Infragistics.Win.Misc.UltraLabel
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCommittee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCommitteeMemberType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabResourceDetail.SuspendLayout()
        CType(Me.txtOccupation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDBSCheckRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEthnicGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEthnicGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWorkEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImpairment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisability, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisabilityNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisability, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNINo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHireLoan.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.tabCommittees.SuspendLayout()
        CType(Me.dgCommittees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCommittees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        CType(Me.tabDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixName1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tabDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpDOB)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoMale)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoFemale)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDOB)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(926, 460)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxCommittee
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCommittee.DisplayLayout.Appearance = Appearance1
        Me.cbxCommittee.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCommittee.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCommittee.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCommittee.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxCommittee.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCommittee.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxCommittee.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCommittee.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCommittee.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCommittee.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxCommittee.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCommittee.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCommittee.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCommittee.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxCommittee.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCommittee.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCommittee.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxCommittee.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxCommittee.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCommittee.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxCommittee.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxCommittee.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCommittee.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxCommittee.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCommittee.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCommittee.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCommittee.Location = New System.Drawing.Point(322, 149)
        Me.cbxCommittee.Name = "cbxCommittee"
        Me.cbxCommittee.Size = New System.Drawing.Size(100, 22)
        Me.cbxCommittee.TabIndex = 1
        Me.cbxCommittee.Visible = False
        '
        'cbxCommitteeMemberType
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCommitteeMemberType.DisplayLayout.Appearance = Appearance13
        Me.cbxCommitteeMemberType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCommitteeMemberType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCommitteeMemberType.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCommitteeMemberType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxCommitteeMemberType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCommitteeMemberType.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxCommitteeMemberType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCommitteeMemberType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCommitteeMemberType.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCommitteeMemberType.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxCommitteeMemberType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCommitteeMemberType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCommitteeMemberType.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCommitteeMemberType.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxCommitteeMemberType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCommitteeMemberType.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCommitteeMemberType.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxCommitteeMemberType.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxCommitteeMemberType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCommitteeMemberType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxCommitteeMemberType.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxCommitteeMemberType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCommitteeMemberType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxCommitteeMemberType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCommitteeMemberType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCommitteeMemberType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCommitteeMemberType.Location = New System.Drawing.Point(448, 149)
        Me.cbxCommitteeMemberType.Name = "cbxCommitteeMemberType"
        Me.cbxCommitteeMemberType.Size = New System.Drawing.Size(100, 22)
        Me.cbxCommitteeMemberType.TabIndex = 2
        Me.cbxCommitteeMemberType.Visible = False
        '
        'tabResourceDetail
        '
        Me.tabResourceDetail.AllowDrop = True
        Me.tabResourceDetail.Controls.Add(Me.txtOccupation)
        Me.tabResourceDetail.Controls.Add(Me.UltraLabel1)
        Me.tabResourceDetail.Controls.Add(Me.txtDBSCheckRef)
        Me.tabResourceDetail.Controls.Add(Me.UltraLabel2)
        Me.tabResourceDetail.Controls.Add(Me.Label1)
        Me.tabResourceDetail.Controls.Add(Me.dtpDBSCheckSubmitted)
        Me.tabResourceDetail.Controls.Add(Me.dtpDBSCheck)
        Me.tabResourceDetail.Controls.Add(Me.lblPoliceCheckSubmit)
        Me.tabResourceDetail.Controls.Add(Me.chkEthnicGroup)
        Me.tabResourceDetail.Controls.Add(Me.cbxEthnicGroup)
        Me.tabResourceDetail.Controls.Add(Me.txtWorkEmail)
        Me.tabResourceDetail.Controls.Add(Me.lblWorkEmail)
        Me.tabResourceDetail.Controls.Add(Me.lblLandline2)
        Me.tabResourceDetail.Controls.Add(Me.txtLandline2)
        Me.tabResourceDetail.Controls.Add(Me.chkImpairment)
        Me.tabResourceDetail.Controls.Add(Me.txtMobile1)
        Me.tabResourceDetail.Controls.Add(Me.txtAddress)
        Me.tabResourceDetail.Controls.Add(Me.lblLandLine1)
        Me.tabResourceDetail.Controls.Add(Me.txtEmail)
        Me.tabResourceDetail.Controls.Add(Me.txtLandLine1)
        Me.tabResourceDetail.Controls.Add(Me.UltraLabel3)
        Me.tabResourceDetail.Controls.Add(Me.lblEmail)
        Me.tabResourceDetail.Controls.Add(Me.lblMobile1)
        Me.tabResourceDetail.Controls.Add(Me.txtDisability)
        Me.tabResourceDetail.Controls.Add(Me.lblDisability)
        Me.tabResourceDetail.Controls.Add(Me.lblImpairment)
        Me.tabResourceDetail.Controls.Add(Me.lblDisabilityNo)
        Me.tabResourceDetail.Controls.Add(Me.txtDisabilityNo)
        Me.tabResourceDetail.Controls.Add(Me.lblDisabled)
        Me.tabResourceDetail.Controls.Add(Me.chkDisability)
        Me.tabResourceDetail.Controls.Add(Me.lblNINo)
        Me.tabResourceDetail.Controls.Add(Me.txtNINo)
        Me.tabResourceDetail.Location = New System.Drawing.Point(1, 23)
        Me.tabResourceDetail.Name = "tabResourceDetail"
        Me.tabResourceDetail.Size = New System.Drawing.Size(922, 380)
        one.ToolTipTextFormatted = "Enter the date on<br/>which the Resource<br/>was purchased.<br/>"
        one.ToolTipTitle = "Purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.tabResourceDetail, one)
        '
        'txtOccupation
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtOccupation, Tortenix.CoreV4.EnableType.[False])
        Me.txtOccupation.Location = New System.Drawing.Point(93, 293)
        Me.txtOccupation.MaxLength = 100
        Me.txtOccupation.Name = "txtOccupation"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtOccupation, 2)
        Me.txtOccupation.Size = New System.Drawing.Size(223, 21)
        Me.txtOccupation.TabIndex = 49
        two.ToolTipText = "Type the Governor's email address"
        two.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOccupation, two)
        '
        'UltraLabel1
        '
        Appearance25.TextHAlignAsString = "Right"
        Appearance25.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance25
        Me.UltraLabel1.Location = New System.Drawing.Point(17, 291)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(70, 23)
        Me.UltraLabel1.TabIndex = 48
        Me.UltraLabel1.Text = "Occupation:"
        three.ToolTipText = "Type the Governor's email address"
        three.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, three)
        '
        'txtDBSCheckRef
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDBSCheckRef, Tortenix.CoreV4.EnableType.[False])
        Me.txtDBSCheckRef.Location = New System.Drawing.Point(487, 318)
        Me.txtDBSCheckRef.MaxLength = 30
        Me.txtDBSCheckRef.Name = "txtDBSCheckRef"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDBSCheckRef, 2)
        Me.txtDBSCheckRef.Size = New System.Drawing.Size(130, 21)
        Me.txtDBSCheckRef.TabIndex = 45
        four.ToolTipTextFormatted = "Enter the reference number that<br/>the DBS have assigned to this<br/>teacher's CRB check.<br/>"
        four.ToolTipTitle = "DBS Check Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDBSCheckRef, four)
        '
        'UltraLabel2
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance26
        Me.UltraLabel2.Location = New System.Drawing.Point(341, 323)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(139, 14)
        Me.UltraLabel2.TabIndex = 47
        Me.UltraLabel2.Text = "DBS Check Ref:"
        five.ToolTipTextFormatted = "Enter the reference number that<br/>the DBS have assigned to this<br/>teacher's CRB check.<br/>"
        five.ToolTipTitle = "DBS Check Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, five)
        '
        'Label1
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance27
        Me.Label1.Location = New System.Drawing.Point(341, 293)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 19)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "DBS Check Completed:"
        six.ToolTipTextFormatted = "Tick the box and enter the date on which<br/>this teacher's DBS check is returned.<br/>"
        six.ToolTipTitle = "Disclosure and Barring Service Check Completed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, six)
        '
        'dtpDBSCheckSubmitted
        '
        Me.dtpDBSCheckSubmitted.BackColor = System.Drawing.Color.Transparent
        Me.dtpDBSCheckSubmitted.Checked = True
        Me.dtpDBSCheckSubmitted.Location = New System.Drawing.Point(486, 255)
        Me.dtpDBSCheckSubmitted.Name = "dtpDBSCheckSubmitted"
        Me.dtpDBSCheckSubmitted.Size = New System.Drawing.Size(131, 28)
        Me.dtpDBSCheckSubmitted.TabIndex = 43
        seven.ToolTipTextFormatted = "Tick the box and enter a date when you <br/>submit this teacher's DRS check form.<br/>"
        seven.ToolTipTitle = "Disclosure and Barring Service Check Submitted"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDBSCheckSubmitted, seven)
        Me.dtpDBSCheckSubmitted.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'dtpDBSCheck
        '
        Me.dtpDBSCheck.BackColor = System.Drawing.Color.Transparent
        Me.dtpDBSCheck.Checked = True
        Me.dtpDBSCheck.Location = New System.Drawing.Point(486, 284)
        Me.dtpDBSCheck.Name = "dtpDBSCheck"
        Me.dtpDBSCheck.Size = New System.Drawing.Size(131, 28)
        Me.dtpDBSCheck.TabIndex = 44
        eight.ToolTipTextFormatted = "Tick the box and enter the date on which<br/>this teacher's DBS check is returned.<br/>"
        eight.ToolTipTitle = "Disclosure and Barring Service Check Completed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDBSCheck, eight)
        Me.dtpDBSCheck.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'lblPoliceCheckSubmit
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblPoliceCheckSubmit.Appearance = Appearance28
        Me.lblPoliceCheckSubmit.Location = New System.Drawing.Point(351, 264)
        Me.lblPoliceCheckSubmit.Name = "lblPoliceCheckSubmit"
        Me.lblPoliceCheckSubmit.Size = New System.Drawing.Size(129, 19)
        Me.lblPoliceCheckSubmit.TabIndex = 46
        Me.lblPoliceCheckSubmit.Text = "DBS Check Submitted:"
        nine.ToolTipTextFormatted = "Tick the box and enter a date when you <br/>submit this teacher's DBS check form.<br/>"
        nine.ToolTipTitle = "Disclosure and Barring Service Check Submitted"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPoliceCheckSubmit, nine)
        '
        'chkEthnicGroup
        '
        Me.chkEthnicGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEthnicGroup.Location = New System.Drawing.Point(389, 24)
        Me.chkEthnicGroup.Name = "chkEthnicGroup"
        Me.chkEthnicGroup.Size = New System.Drawing.Size(91, 20)
        Me.chkEthnicGroup.TabIndex = 40
        Me.chkEthnicGroup.Text = "Ethnic Group:"
        '
        'cbxEthnicGroup
        '
        Me.cbxEthnicGroup.Location = New System.Drawing.Point(486, 22)
        Me.cbxEthnicGroup.Name = "cbxEthnicGroup"
        Me.cbxEthnicGroup.Size = New System.Drawing.Size(195, 22)
        Me.cbxEthnicGroup.TabIndex = 41
        Me.cbxEthnicGroup.TabStop = False
        ten.ToolTipText = "Select Ethic group from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxEthnicGroup, ten)
        '
        'txtWorkEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtWorkEmail, Tortenix.CoreV4.EnableType.[False])
        Me.txtWorkEmail.Location = New System.Drawing.Point(93, 262)
        Me.txtWorkEmail.MaxLength = 100
        Me.txtWorkEmail.Name = "txtWorkEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtWorkEmail, 2)
        Me.txtWorkEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtWorkEmail.TabIndex = 35
        eleven.ToolTipText = "Type the Governor's email address"
        eleven.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtWorkEmail, eleven)
        '
        'lblWorkEmail
        '
        Appearance29.TextHAlignAsString = "Right"
        Appearance29.TextVAlignAsString = "Middle"
        Me.lblWorkEmail.Appearance = Appearance29
        Me.lblWorkEmail.Location = New System.Drawing.Point(17, 260)
        Me.lblWorkEmail.Name = "lblWorkEmail"
        Me.lblWorkEmail.Size = New System.Drawing.Size(70, 23)
        Me.lblWorkEmail.TabIndex = 34
        Me.lblWorkEmail.Text = "Work Email:"
        twelve.ToolTipText = "Type the Governor's email address"
        twelve.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblWorkEmail, twelve)
        '
        'lblLandline2
        '
        Appearance30.TextHAlignAsString = "Right"
        Appearance30.TextVAlignAsString = "Middle"
        Me.lblLandline2.Appearance = Appearance30
        Me.lblLandline2.Location = New System.Drawing.Point(26, 179)
        Me.lblLandline2.Name = "lblLandline2"
        Me.lblLandline2.Size = New System.Drawing.Size(61, 23)
        Me.lblLandline2.TabIndex = 32
        Me.lblLandline2.Text = "WorkNo:"
        thirteen.ToolTipText = "Type the Governor's telephone number"
        thirteen.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLandline2, thirteen)
        '
        'txtLandline2
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandline2, Tortenix.CoreV4.EnableType.[False])
        Me.txtLandline2.Location = New System.Drawing.Point(93, 181)
        Me.txtLandline2.MaxLength = 30
        Me.txtLandline2.Name = "txtLandline2"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandline2, 2)
        Me.txtLandline2.Size = New System.Drawing.Size(223, 21)
        Me.txtLandline2.TabIndex = 33
        fourteen.ToolTipText = "Type the Governor's telephone number"
        fourteen.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandline2, fourteen)
        '
        'chkImpairment
        '
        Me.chkImpairment.Location = New System.Drawing.Point(486, 127)
        Me.chkImpairment.Name = "chkImpairment"
        Me.chkImpairment.Size = New System.Drawing.Size(21, 20)
        Me.chkImpairment.TabIndex = 31
        Me.chkImpairment.Visible = False
        '
        'txtMobile1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobile1, Tortenix.CoreV4.EnableType.[False])
        Me.txtMobile1.Location = New System.Drawing.Point(93, 208)
        Me.txtMobile1.MaxLength = 30
        Me.txtMobile1.Name = "txtMobile1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobile1, 2)
        Me.txtMobile1.Size = New System.Drawing.Size(223, 21)
        Me.txtMobile1.TabIndex = 29
        fifteen.ToolTipText = "Type the Governor's mobile number"
        fifteen.ToolTipTitle = "Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobile1, fifteen)
        '
        'txtAddress
        '
        Me.txtAddress.AddressLine1 = Nothing
        Me.txtAddress.AddressLine2 = Nothing
        Me.txtAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtAddress.Country = "United Kingdom"
        Me.txtAddress.County = Nothing
        Me.txtAddress.Location = New System.Drawing.Point(93, 50)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PostCode = Nothing
        Me.txtAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtAddress.TabIndex = 27
        Me.txtAddress.Town = Nothing
        sixteen.Enabled = Infragistics.Win.DefaultableBoolean.[True]
        sixteen.ToolTipText = "Type the Governor's full address"
        sixteen.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddress, sixteen)
        '
        'lblLandLine1
        '
        Appearance31.TextHAlignAsString = "Right"
        Appearance31.TextVAlignAsString = "Middle"
        Me.lblLandLine1.Appearance = Appearance31
        Me.lblLandLine1.Location = New System.Drawing.Point(26, 152)
        Me.lblLandLine1.Name = "lblLandLine1"
        Me.lblLandLine1.Size = New System.Drawing.Size(61, 23)
        Me.lblLandLine1.TabIndex = 21
        Me.lblLandLine1.Text = "TelNo:"
        seventeen.ToolTipText = "Type the Governor's telephone number"
        seventeen.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLandLine1, seventeen)
        '
        'txtEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.[False])
        Me.txtEmail.Location = New System.Drawing.Point(93, 235)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtEmail.TabIndex = 30
        eighteen.ToolTipText = "Type the Governor's email address"
        eighteen.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, eighteen)
        '
        'txtLandLine1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandLine1, Tortenix.CoreV4.EnableType.[False])
        Me.txtLandLine1.Location = New System.Drawing.Point(93, 154)
        Me.txtLandLine1.MaxLength = 30
        Me.txtLandLine1.Name = "txtLandLine1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandLine1, 2)
        Me.txtLandLine1.Size = New System.Drawing.Size(223, 21)
        Me.txtLandLine1.TabIndex = 28
        nineteen.ToolTipText = "Type the Governor's telephone number"
        nineteen.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandLine1, nineteen)
        '
        'UltraLabel3
        '
        Appearance32.TextHAlignAsString = "Right"
        Appearance32.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance32
        Me.UltraLabel3.Location = New System.Drawing.Point(11, 60)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel3.TabIndex = 22
        Me.UltraLabel3.Text = "Address:"
        twenty.ToolTipText = "Type the Governor's full address"
        twenty.ToolTipTitle = "Governor's Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, twenty)
        '
        'lblEmail
        '
        Appearance33.TextHAlignAsString = "Right"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblEmail.Appearance = Appearance33
        Me.lblEmail.Location = New System.Drawing.Point(26, 233)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(61, 23)
        Me.lblEmail.TabIndex = 23
        Me.lblEmail.Text = "Email:"
        twentyone.ToolTipText = "Type the Governor's email address"
        twentyone.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEmail, twentyone)
        '
        'lblMobile1
        '
        Appearance34.TextHAlignAsString = "Right"
        Appearance34.TextVAlignAsString = "Middle"
        Me.lblMobile1.Appearance = Appearance34
        Me.lblMobile1.Location = New System.Drawing.Point(26, 206)
        Me.lblMobile1.Name = "lblMobile1"
        Me.lblMobile1.Size = New System.Drawing.Size(61, 23)
        Me.lblMobile1.TabIndex = 24
        Me.lblMobile1.Text = "MobNo:"
        twentytwo.ToolTipText = "Type the Governor's mobile number"
        twentytwo.ToolTipTitle = "Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMobile1, twentytwo)
        '
        'txtDisability
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDisability, Tortenix.CoreV4.EnableType.[False])
        Me.txtDisability.Location = New System.Drawing.Point(486, 162)
        Me.txtDisability.Multiline = True
        Me.txtDisability.Name = "txtDisability"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDisability, 2)
        Me.txtDisability.Size = New System.Drawing.Size(265, 67)
        Me.txtDisability.TabIndex = 9
        Me.txtDisability.Visible = False
        '
        'lblDisability
        '
        Me.lblDisability.Location = New System.Drawing.Point(415, 160)
        Me.lblDisability.Name = "lblDisability"
        Me.lblDisability.Size = New System.Drawing.Size(62, 23)
        Me.lblDisability.TabIndex = 8
        Me.lblDisability.Text = "Disability:"
        Me.lblDisability.Visible = False
        '
        'lblImpairment
        '
        Me.lblImpairment.Location = New System.Drawing.Point(407, 129)
        Me.lblImpairment.Name = "lblImpairment"
        Me.lblImpairment.Size = New System.Drawing.Size(65, 23)
        Me.lblImpairment.TabIndex = 7
        Me.lblImpairment.Text = "Impairment:"
        Me.lblImpairment.Visible = False
        '
        'lblDisabilityNo
        '
        Me.lblDisabilityNo.Location = New System.Drawing.Point(373, 95)
        Me.lblDisabilityNo.Name = "lblDisabilityNo"
        Me.lblDisabilityNo.Size = New System.Drawing.Size(100, 23)
        Me.lblDisabilityNo.TabIndex = 5
        Me.lblDisabilityNo.Text = "Disability Number:"
        Me.lblDisabilityNo.Visible = False
        '
        'txtDisabilityNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDisabilityNo, Tortenix.CoreV4.EnableType.[False])
        Me.txtDisabilityNo.Location = New System.Drawing.Point(486, 93)
        Me.txtDisabilityNo.Name = "txtDisabilityNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDisabilityNo, 2)
        Me.txtDisabilityNo.Size = New System.Drawing.Size(135, 21)
        Me.txtDisabilityNo.TabIndex = 4
        Me.txtDisabilityNo.Visible = False
        '
        'lblDisabled
        '
        Me.lblDisabled.Location = New System.Drawing.Point(362, 62)
        Me.lblDisabled.Name = "lblDisabled"
        Me.lblDisabled.Size = New System.Drawing.Size(115, 23)
        Me.lblDisabled.TabIndex = 3
        Me.lblDisabled.Text = "Registered Disabled:"
        '
        'chkDisability
        '
        Me.chkDisability.Location = New System.Drawing.Point(486, 60)
        Me.chkDisability.Name = "chkDisability"
        Me.chkDisability.Size = New System.Drawing.Size(21, 20)
        Me.chkDisability.TabIndex = 2
        '
        'lblNINo
        '
        Me.lblNINo.Location = New System.Drawing.Point(17, 21)
        Me.lblNINo.Name = "lblNINo"
        Me.lblNINo.Size = New System.Drawing.Size(71, 23)
        Me.lblNINo.TabIndex = 1
        Me.lblNINo.Text = "NI Number:"
        '
        'txtNINo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtNINo, Tortenix.CoreV4.EnableType.[False])
        Me.txtNINo.Location = New System.Drawing.Point(93, 18)
        Me.txtNINo.Name = "txtNINo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtNINo, 2)
        Me.txtNINo.Size = New System.Drawing.Size(135, 21)
        Me.txtNINo.TabIndex = 0
        '
        'tabHireLoan
        '
        Me.tabHireLoan.Controls.Add(Me.TortenixGovAppointment1)
        Me.tabHireLoan.Controls.Add(Me._tabHireLoan_Toolbars_Dock_Area_Left)
        Me.tabHireLoan.Controls.Add(Me._tabHireLoan_Toolbars_Dock_Area_Right)
        Me.tabHireLoan.Controls.Add(Me._tabHireLoan_Toolbars_Dock_Area_Bottom)
        Me.tabHireLoan.Controls.Add(Me._tabHireLoan_Toolbars_Dock_Area_Top)
        Me.tabHireLoan.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabHireLoan.Name = "tabHireLoan"
        Me.tabHireLoan.Size = New System.Drawing.Size(922, 380)
        '
        'TortenixGovAppointment1
        '
        Me.TortenixGovAppointment1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovAppointment1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovAppointment1.Name = "TortenixGovAppointment1"
        Me.TortenixGovAppointment1.Size = New System.Drawing.Size(922, 380)
        Me.TortenixGovAppointment1.TabIndex = 4
        '
        '_tabHireLoan_Toolbars_Dock_Area_Left
        '
        Me._tabHireLoan_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabHireLoan_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._tabHireLoan_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabHireLoan_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabHireLoan_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._tabHireLoan_Toolbars_Dock_Area_Left.Name = "_tabHireLoan_Toolbars_Dock_Area_Left"
        Me._tabHireLoan_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 380)
        '
        '_tabHireLoan_Toolbars_Dock_Area_Right
        '
        Me._tabHireLoan_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabHireLoan_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._tabHireLoan_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabHireLoan_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabHireLoan_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(922, 0)
        Me._tabHireLoan_Toolbars_Dock_Area_Right.Name = "_tabHireLoan_Toolbars_Dock_Area_Right"
        Me._tabHireLoan_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 380)
        '
        '_tabHireLoan_Toolbars_Dock_Area_Bottom
        '
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 380)
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.Name = "_tabHireLoan_Toolbars_Dock_Area_Bottom"
        Me._tabHireLoan_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(922, 0)
        '
        '_tabHireLoan_Toolbars_Dock_Area_Top
        '
        Me._tabHireLoan_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabHireLoan_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._tabHireLoan_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabHireLoan_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabHireLoan_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._tabHireLoan_Toolbars_Dock_Area_Top.Name = "_tabHireLoan_Toolbars_Dock_Area_Top"
        Me._tabHireLoan_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(922, 0)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixGovMeeting1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(922, 380)
        '
        'TortenixGovMeeting1
        '
        Me.TortenixGovMeeting1.CurrentSchoolAppointmentList = Nothing
        Me.TortenixGovMeeting1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovMeeting1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovMeeting1.Name = "TortenixGovMeeting1"
        Me.TortenixGovMeeting1.Size = New System.Drawing.Size(922, 380)
        Me.TortenixGovMeeting1.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixGovDisclosureDoc1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(922, 380)
        '
        'TortenixGovDisclosureDoc1
        '
        Me.TortenixGovDisclosureDoc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovDisclosureDoc1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovDisclosureDoc1.Name = "TortenixGovDisclosureDoc1"
        Me.TortenixGovDisclosureDoc1.Size = New System.Drawing.Size(922, 380)
        Me.TortenixGovDisclosureDoc1.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.TortenixGovApplication1)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(922, 380)
        '
        'TortenixGovApplication1
        '
        Me.TortenixGovApplication1.Location = New System.Drawing.Point(-1, 0)
        Me.TortenixGovApplication1.Name = "TortenixGovApplication1"
        Me.TortenixGovApplication1.Size = New System.Drawing.Size(976, 524)
        Me.TortenixGovApplication1.TabIndex = 0
        '
        'tabCommittees
        '
        Me.tabCommittees.Controls.Add(Me.cbxCommitteeMemberType)
        Me.tabCommittees.Controls.Add(Me.cbxCommittee)
        Me.tabCommittees.Controls.Add(Me.dgCommittees)
        Me.tabCommittees.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabCommittees.Name = "tabCommittees"
        Me.tabCommittees.Size = New System.Drawing.Size(922, 380)
        '
        'dgCommittees
        '
        Me.dgCommittees.DataSource = Me.bsCommittees
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgCommittees.DisplayLayout.Appearance = Appearance35
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.EditorComponent = Me.cbxCommittee
        UltraGridColumn2.Header.Caption = "Committee"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.EditorComponent = Me.cbxCommitteeMemberType
        UltraGridColumn4.Header.Caption = "Committee Member Type"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn5.Header.Caption = "Start Date"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn6.Header.Caption = "Finish Date"
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 6
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10})
        Me.dgCommittees.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgCommittees.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgCommittees.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.dgCommittees.DisplayLayout.GroupByBox.Appearance = Appearance36
        Appearance37.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgCommittees.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance37
        Me.dgCommittees.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgCommittees.DisplayLayout.GroupByBox.Hidden = True
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance38.BackColor2 = System.Drawing.SystemColors.Control
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgCommittees.DisplayLayout.GroupByBox.PromptAppearance = Appearance38
        Me.dgCommittees.DisplayLayout.MaxColScrollRegions = 1
        Me.dgCommittees.DisplayLayout.MaxRowScrollRegions = 1
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCommittees.DisplayLayout.Override.ActiveCellAppearance = Appearance39
        Appearance40.BackColor = System.Drawing.SystemColors.Highlight
        Appearance40.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgCommittees.DisplayLayout.Override.ActiveRowAppearance = Appearance40
        Me.dgCommittees.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgCommittees.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Me.dgCommittees.DisplayLayout.Override.CardAreaAppearance = Appearance41
        Appearance42.BorderColor = System.Drawing.Color.Silver
        Appearance42.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgCommittees.DisplayLayout.Override.CellAppearance = Appearance42
        Me.dgCommittees.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgCommittees.DisplayLayout.Override.CellPadding = 0
        Appearance43.BackColor = System.Drawing.SystemColors.Control
        Appearance43.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance43.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.BorderColor = System.Drawing.SystemColors.Window
        Me.dgCommittees.DisplayLayout.Override.GroupByRowAppearance = Appearance43
        Appearance44.TextHAlignAsString = "Left"
        Me.dgCommittees.DisplayLayout.Override.HeaderAppearance = Appearance44
        Me.dgCommittees.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgCommittees.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Me.dgCommittees.DisplayLayout.Override.RowAppearance = Appearance45
        Me.dgCommittees.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgCommittees.DisplayLayout.Override.TemplateAddRowAppearance = Appearance46
        Me.dgCommittees.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgCommittees.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgCommittees.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgCommittees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCommittees.Location = New System.Drawing.Point(0, 0)
        Me.dgCommittees.Name = "dgCommittees"
        Me.dgCommittees.Size = New System.Drawing.Size(922, 380)
        Me.dgCommittees.TabIndex = 0
        Me.dgCommittees.Text = "UltraGrid1"
        '
        'bsCommittees
        '
        Me.bsCommittees.DataSource = GetType(Tortenix.DataObject.Models.tblCommitteeMember)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixCustomerNotes1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(922, 380)
        '
        'TortenixCustomerNotes1
        '
        Me.TortenixCustomerNotes1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixCustomerNotes1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixCustomerNotes1.Name = "TortenixCustomerNotes1"
        Me.TortenixCustomerNotes1.Size = New System.Drawing.Size(922, 380)
        Me.TortenixCustomerNotes1.TabIndex = 1
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.txtNotes)
        Me.tabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(922, 380)
        '
        'txtNotes
        '
        Me.txtNotes.AutoFitPastedImages = False
        Me.txtNotes.DegradePastedImages = False
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.PlainText = ""
        Me.txtNotes.RTFText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Microsoft Sans S" & _
            "erif Western;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\sl240\slmult1\lang2057\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtNotes.Size = New System.Drawing.Size(922, 380)
        Me.txtNotes.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.OnDemand
        Me.txtNotes.TabIndex = 100
        Me.txtNotes.WordWrap = False
        '
        'dtpDOB
        '
        Me.dtpDOB.BackColor = System.Drawing.Color.Transparent
        Me.dtpDOB.Checked = True
        Me.dtpDOB.Location = New System.Drawing.Point(616, 19)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.Size = New System.Drawing.Size(126, 25)
        Me.dtpDOB.TabIndex = 39
        Me.dtpDOB.TabStop = False
        five_one.ToolTipText = "Enter Pupil's Date Of Birth"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDOB, five_one)
        Me.dtpDOB.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'lblDOB
        '
        Appearance47.TextVAlignAsString = "Middle"
        Me.lblDOB.Appearance = Appearance47
        Me.lblDOB.Location = New System.Drawing.Point(584, 18)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(44, 25)
        Me.lblDOB.TabIndex = 38
        Me.lblDOB.Text = "DOB:"
        '
        'rdoFemale
        '
        Me.rdoFemale.Location = New System.Drawing.Point(496, 20)
        Me.rdoFemale.Name = "rdoFemale"
        Me.rdoFemale.Size = New System.Drawing.Size(82, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoFemale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoFemale.TabIndex = 37
        Me.rdoFemale.Text = "Female"
        Gender.ToolTipText = "Select the teacher's gender."
        Gender.ToolTipTitle = "Gender"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoFemale, Gender)
        '
        'rdoMale
        '
        Me.rdoMale.Checked = True
        Me.rdoMale.Location = New System.Drawing.Point(433, 20)
        Me.rdoMale.Name = "rdoMale"
        Me.rdoMale.Size = New System.Drawing.Size(57, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMale.TabIndex = 36
        Me.rdoMale.TabStop = True
        Me.rdoMale.Text = "Male"
        Gender_1.ToolTipText = "Select the teacher's gender."
        Gender_1.ToolTipTitle = "Gender"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMale, Gender_1)
        '
        'tabDetail
        '
        Me.tabDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDetail.Controls.Add(Me.tabResourceDetail)
        Me.tabDetail.Controls.Add(Me.tabHireLoan)
        Me.tabDetail.Controls.Add(Me.tabNotes)
        Me.tabDetail.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabDetail.Controls.Add(Me.UltraTabPageControl1)
        Me.tabDetail.Controls.Add(Me.UltraTabPageControl2)
        Me.tabDetail.Controls.Add(Me.UltraTabPageControl3)
        Me.tabDetail.Controls.Add(Me.tabCommittees)
        Me.tabDetail.Controls.Add(Me.UltraTabPageControl4)
        Me.tabDetail.Location = New System.Drawing.Point(0, 54)
        Me.tabDetail.Name = "tabDetail"
        Me.tabDetail.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabDetail.Size = New System.Drawing.Size(926, 406)
        Me.tabDetail.TabIndex = 17
        UltraTab1.Key = "Detail"
        UltraTab1.TabPage = Me.tabResourceDetail
        UltraTab1.Text = "Detail"
        UltraTab2.Key = "Appointment"
        UltraTab2.TabPage = Me.tabHireLoan
        UltraTab2.Text = "Appointment"
        UltraTab3.Key = "Meetings"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Meetings"
        UltraTab4.Key = "DisclosureDocuments"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "Disclosure Documents"
        UltraTab5.Key = "Application"
        UltraTab5.TabPage = Me.UltraTabPageControl4
        UltraTab5.Text = "Applications"
        UltraTab6.TabPage = Me.tabCommittees
        UltraTab6.Text = "Committees"
        UltraTab7.Key = "Correspondence"
        UltraTab7.TabPage = Me.UltraTabPageControl2
        UltraTab7.Text = "Correspondence"
        UltraTab8.Key = "Notes"
        UltraTab8.TabPage = Me.tabNotes
        UltraTab8.Text = "Notes"
        Me.tabDetail.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8})
        Me.tabDetail.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(922, 380)
        '
        'TortenixName1
        '
        Me.TortenixName1.AllowSwitch = False
        Me.TortenixName1.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.TortenixName1, Tortenix.CoreV4.EnableType.[False])
        Me.TortenixName1.FirstName = Nothing
        Me.TortenixName1.LastName = Nothing
        Me.TortenixName1.Location = New System.Drawing.Point(152, 19)
        Me.TortenixName1.MiddleName = Nothing
        Me.TortenixName1.Name = "TortenixName1"
        Me.PadlockExtender1.SetPadlockMargin(Me.TortenixName1, 2)
        Me.TortenixName1.PupilDOBRequiredForExternalLookup = False
        Me.TortenixName1.Size = New System.Drawing.Size(250, 22)
        Me.TortenixName1.TabIndex = 18
        Me.TortenixName1.Title = Nothing
        Me.TortenixName1.UseExternalLookup = False
        Me.TortenixName1.UseTitle = True
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(108, 21)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 23)
        Me.lblName.TabIndex = 19
        Me.lblName.Text = "Name:"
        '
        'frmGovernor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 649)
        Me.Name = "frmGovernor"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Governors"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCommittee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCommitteeMemberType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabResourceDetail.ResumeLayout(False)
        Me.tabResourceDetail.PerformLayout()
        CType(Me.txtOccupation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDBSCheckRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEthnicGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEthnicGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWorkEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImpairment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisability, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisabilityNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisability, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNINo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHireLoan.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.tabCommittees.ResumeLayout(False)
        Me.tabCommittees.PerformLayout()
        CType(Me.dgCommittees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCommittees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        CType(Me.tabDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabDetail As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabResourceDetail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabHireLoan As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents _tabHireLoan_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabHireLoan_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabHireLoan_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabHireLoan_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtNotes As Tortenix.CoreV4.TortenixRichTextEditor
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TortenixGovAppointment1 As TortenixGovAppointment
    Friend WithEvents lblNINo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNINo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDisabilityNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDisabilityNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDisabled As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkDisability As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtDisability As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDisability As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblImpairment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixName1 As Tortenix.CoreV4.TortenixName
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMobile1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtAddress As TortenixAddress
    Friend WithEvents lblLandLine1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLandLine1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMobile1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkImpairment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixGovDisclosureDoc1 As TortenixGovDisclosureDoc
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixCustomerNotes1 As TortenixContactActivity
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixGovMeeting1 As TortenixGovMeeting
    Friend WithEvents txtWorkEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblWorkEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLandline2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLandline2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoMale As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFemale As System.Windows.Forms.RadioButton
    Friend WithEvents dtpDOB As TortenixDatePicker
    Friend WithEvents lblDOB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkEthnicGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxEthnicGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents tabCommittees As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgCommittees As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsCommittees As System.Windows.Forms.BindingSource
    Friend WithEvents cbxCommitteeMemberType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCommittee As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtOccupation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDBSCheckRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpDBSCheckSubmitted As TortenixDatePicker
    Friend WithEvents dtpDBSCheck As TortenixDatePicker
    Friend WithEvents lblPoliceCheckSubmit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixGovApplication1 As TortenixGovApplication

End Class
