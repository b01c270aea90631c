<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpportunity
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblOpportunityDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOpportunityDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAccountID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxAccountID As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblContactID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxContactID As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblUserID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxUserID As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCreateDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCreateDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblExpectedCloseDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpExpectedCloseDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblCloseDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCloseDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblPipeline As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numPipeline As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblDiscountPercentage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numDiscountPercentage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblUserNeed As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtUserNeed As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblProposedSolution As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProposedSolution As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the opportunity.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the account.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the contact.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the owner.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the department.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the created.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the expected close date.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the close date.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the pipeline (%).", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the status.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the discount (%).", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the user need.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the proposed solution.", Infragistics.Win.ToolTipImage.[Default], "Opportunities", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblOpportunityDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtOpportunityDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblAccountID = New Infragistics.Win.Misc.UltraLabel
        Me.cbxAccountID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblContactID = New Infragistics.Win.Misc.UltraLabel
        Me.cbxContactID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblUserID = New Infragistics.Win.Misc.UltraLabel
        Me.cbxUserID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblCreateDate = New Infragistics.Win.Misc.UltraLabel
        Me.dtpCreateDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblExpectedCloseDate = New Infragistics.Win.Misc.UltraLabel
        Me.dtpExpectedCloseDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblCloseDate = New Infragistics.Win.Misc.UltraLabel
        Me.dtpCloseDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblPipeline = New Infragistics.Win.Misc.UltraLabel
        Me.numPipeline = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblStatus = New Infragistics.Win.Misc.UltraLabel
        Me.cboStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblDiscountPercentage = New Infragistics.Win.Misc.UltraLabel
        Me.numDiscountPercentage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblUserNeed = New Infragistics.Win.Misc.UltraLabel
        Me.txtUserNeed = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblProposedSolution = New Infragistics.Win.Misc.UltraLabel
        Me.txtProposedSolution = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOpportunityDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAccountID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxContactID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpCreateDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpExpectedCloseDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpCloseDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPipeline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDiscountPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserNeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProposedSolution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblOpportunityDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOpportunityDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAccountID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxAccountID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblContactID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxContactID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblUserID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxUserID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreateDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpCreateDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblExpectedCloseDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpExpectedCloseDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCloseDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpCloseDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPipeline)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numPipeline)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblStatus)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cboStatus)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDiscountPercentage)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numDiscountPercentage)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblUserNeed)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtUserNeed)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProposedSolution)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtProposedSolution)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 490)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Opportunity"
        '
        'lblOpportunityDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblOpportunityDsc.Appearance = Appearance1
        Me.lblOpportunityDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblOpportunityDsc.Name = "lblOpportunityDsc"
        Me.lblOpportunityDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblOpportunityDsc.TabIndex = 10
        Me.lblOpportunityDsc.Text = "Opportunity:"
        '
        'txtOpportunityDsc
        '
        Me.txtOpportunityDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtOpportunityDsc.MaxLength = 100
        Me.txtOpportunityDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtOpportunityDsc.Name = "txtOpportunityDsc"
        Me.txtOpportunityDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the opportunity."
        UltraToolTipInfo1.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOpportunityDsc, UltraToolTipInfo1)
        '
        'lblAccountID
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblAccountID.Appearance = Appearance2
        Me.lblAccountID.Location = New System.Drawing.Point(9, 62)
        Me.lblAccountID.Name = "lblAccountID"
        Me.lblAccountID.Size = New System.Drawing.Size(140, 23)
        Me.lblAccountID.TabIndex = 12
        Me.lblAccountID.Text = "Account:"
        '
        'cbxAccountID
        '
        Me.cbxAccountID.Location = New System.Drawing.Point(155, 62)
        Me.cbxAccountID.LimitToList = True
        Me.cbxAccountID.Size = New System.Drawing.Size(211, 21)
        Me.cbxAccountID.Name = "cbxAccountID"
        Me.cbxAccountID.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the account."
        UltraToolTipInfo2.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAccountID, UltraToolTipInfo2)
        '
        'lblContactID
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblContactID.Appearance = Appearance3
        Me.lblContactID.Location = New System.Drawing.Point(9, 89)
        Me.lblContactID.Name = "lblContactID"
        Me.lblContactID.Size = New System.Drawing.Size(140, 23)
        Me.lblContactID.TabIndex = 14
        Me.lblContactID.Text = "Contact:"
        '
        'cbxContactID
        '
        Me.cbxContactID.Location = New System.Drawing.Point(155, 89)
        Me.cbxContactID.LimitToList = True
        Me.cbxContactID.Size = New System.Drawing.Size(211, 21)
        Me.cbxContactID.Name = "cbxContactID"
        Me.cbxContactID.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Select the contact."
        UltraToolTipInfo3.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxContactID, UltraToolTipInfo3)
        '
        'lblUserID
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblUserID.Appearance = Appearance4
        Me.lblUserID.Location = New System.Drawing.Point(9, 116)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(140, 23)
        Me.lblUserID.TabIndex = 16
        Me.lblUserID.Text = "Owner:"
        '
        'cbxUserID
        '
        Me.cbxUserID.Location = New System.Drawing.Point(155, 116)
        Me.cbxUserID.LimitToList = True
        Me.cbxUserID.Size = New System.Drawing.Size(211, 21)
        Me.cbxUserID.Name = "cbxUserID"
        Me.cbxUserID.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Select the owner."
        UltraToolTipInfo4.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxUserID, UltraToolTipInfo4)
        '
        'lblDepartment
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblDepartment.Appearance = Appearance5
        Me.lblDepartment.Location = New System.Drawing.Point(9, 143)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(140, 23)
        Me.lblDepartment.TabIndex = 18
        Me.lblDepartment.Text = "Department:"
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Location = New System.Drawing.Point(155, 143)
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Size = New System.Drawing.Size(211, 21)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.TabIndex = 19
        UltraToolTipInfo5.ToolTipText = "Select the department."
        UltraToolTipInfo5.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo5)
        '
        'lblCreateDate
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblCreateDate.Appearance = Appearance6
        Me.lblCreateDate.Location = New System.Drawing.Point(9, 170)
        Me.lblCreateDate.Name = "lblCreateDate"
        Me.lblCreateDate.Size = New System.Drawing.Size(140, 23)
        Me.lblCreateDate.TabIndex = 20
        Me.lblCreateDate.Text = "Created:"
        '
        'dtpCreateDate
        '
        Me.dtpCreateDate.Location = New System.Drawing.Point(155, 170)
        Me.dtpCreateDate.Nullable = False
        Me.dtpCreateDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpCreateDate.Name = "dtpCreateDate"
        Me.dtpCreateDate.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Select the created."
        UltraToolTipInfo6.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpCreateDate, UltraToolTipInfo6)
        '
        'lblExpectedCloseDate
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblExpectedCloseDate.Appearance = Appearance7
        Me.lblExpectedCloseDate.Location = New System.Drawing.Point(9, 197)
        Me.lblExpectedCloseDate.Name = "lblExpectedCloseDate"
        Me.lblExpectedCloseDate.Size = New System.Drawing.Size(140, 23)
        Me.lblExpectedCloseDate.TabIndex = 22
        Me.lblExpectedCloseDate.Text = "Expected Close Date:"
        '
        'dtpExpectedCloseDate
        '
        Me.dtpExpectedCloseDate.Location = New System.Drawing.Point(155, 197)
        Me.dtpExpectedCloseDate.Nullable = True
        Me.dtpExpectedCloseDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpExpectedCloseDate.Name = "dtpExpectedCloseDate"
        Me.dtpExpectedCloseDate.TabIndex = 23
        UltraToolTipInfo7.ToolTipText = "Select the expected close date."
        UltraToolTipInfo7.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpExpectedCloseDate, UltraToolTipInfo7)
        '
        'lblCloseDate
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblCloseDate.Appearance = Appearance8
        Me.lblCloseDate.Location = New System.Drawing.Point(9, 224)
        Me.lblCloseDate.Name = "lblCloseDate"
        Me.lblCloseDate.Size = New System.Drawing.Size(140, 23)
        Me.lblCloseDate.TabIndex = 24
        Me.lblCloseDate.Text = "Close Date:"
        '
        'dtpCloseDate
        '
        Me.dtpCloseDate.Location = New System.Drawing.Point(155, 224)
        Me.dtpCloseDate.Nullable = True
        Me.dtpCloseDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpCloseDate.Name = "dtpCloseDate"
        Me.dtpCloseDate.TabIndex = 25
        UltraToolTipInfo8.ToolTipText = "Select the close date."
        UltraToolTipInfo8.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpCloseDate, UltraToolTipInfo8)
        '
        'lblPipeline
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblPipeline.Appearance = Appearance9
        Me.lblPipeline.Location = New System.Drawing.Point(9, 251)
        Me.lblPipeline.Name = "lblPipeline"
        Me.lblPipeline.Size = New System.Drawing.Size(140, 23)
        Me.lblPipeline.TabIndex = 26
        Me.lblPipeline.Text = "Pipeline (%):"
        '
        'numPipeline
        '
        Me.numPipeline.Location = New System.Drawing.Point(155, 251)
        Me.numPipeline.MinValue = 0
        Me.numPipeline.MaxValue = 255
        Me.numPipeline.Size = New System.Drawing.Size(120, 21)
        Me.numPipeline.Name = "numPipeline"
        Me.numPipeline.TabIndex = 27
        UltraToolTipInfo9.ToolTipText = "Type the pipeline (%)."
        UltraToolTipInfo9.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numPipeline, UltraToolTipInfo9)
        '
        'lblStatus
        '
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblStatus.Appearance = Appearance10
        Me.lblStatus.Location = New System.Drawing.Point(9, 278)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(140, 23)
        Me.lblStatus.TabIndex = 28
        Me.lblStatus.Text = "Status:"
        '
        'cboStatus
        '
        Me.cboStatus.Location = New System.Drawing.Point(155, 278)
        Me.cboStatus.Size = New System.Drawing.Size(211, 21)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.TabIndex = 29
        UltraToolTipInfo10.ToolTipText = "Select the status."
        UltraToolTipInfo10.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cboStatus, UltraToolTipInfo10)
        '
        'lblDiscountPercentage
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblDiscountPercentage.Appearance = Appearance11
        Me.lblDiscountPercentage.Location = New System.Drawing.Point(9, 305)
        Me.lblDiscountPercentage.Name = "lblDiscountPercentage"
        Me.lblDiscountPercentage.Size = New System.Drawing.Size(140, 23)
        Me.lblDiscountPercentage.TabIndex = 30
        Me.lblDiscountPercentage.Text = "Discount (%):"
        '
        'numDiscountPercentage
        '
        Me.numDiscountPercentage.Location = New System.Drawing.Point(155, 305)
        Me.numDiscountPercentage.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numDiscountPercentage.DecimalPlaces = 2
        Me.numDiscountPercentage.Size = New System.Drawing.Size(120, 21)
        Me.numDiscountPercentage.Name = "numDiscountPercentage"
        Me.numDiscountPercentage.TabIndex = 31
        UltraToolTipInfo11.ToolTipText = "Type the discount (%)."
        UltraToolTipInfo11.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numDiscountPercentage, UltraToolTipInfo11)
        '
        'lblUserNeed
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblUserNeed.Appearance = Appearance12
        Me.lblUserNeed.Location = New System.Drawing.Point(9, 332)
        Me.lblUserNeed.Name = "lblUserNeed"
        Me.lblUserNeed.Size = New System.Drawing.Size(140, 23)
        Me.lblUserNeed.TabIndex = 32
        Me.lblUserNeed.Text = "User Need:"
        '
        'txtUserNeed
        '
        Me.txtUserNeed.Location = New System.Drawing.Point(155, 332)
        Me.txtUserNeed.MaxLength = 4000
        Me.txtUserNeed.Multiline = True
        Me.txtUserNeed.Size = New System.Drawing.Size(420, 63)
        Me.txtUserNeed.Name = "txtUserNeed"
        Me.txtUserNeed.TabIndex = 33
        UltraToolTipInfo12.ToolTipText = "Type the user need."
        UltraToolTipInfo12.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUserNeed, UltraToolTipInfo12)
        '
        'lblProposedSolution
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblProposedSolution.Appearance = Appearance13
        Me.lblProposedSolution.Location = New System.Drawing.Point(9, 401)
        Me.lblProposedSolution.Name = "lblProposedSolution"
        Me.lblProposedSolution.Size = New System.Drawing.Size(140, 23)
        Me.lblProposedSolution.TabIndex = 34
        Me.lblProposedSolution.Text = "Proposed Solution:"
        '
        'txtProposedSolution
        '
        Me.txtProposedSolution.Location = New System.Drawing.Point(155, 401)
        Me.txtProposedSolution.MaxLength = 4000
        Me.txtProposedSolution.Multiline = True
        Me.txtProposedSolution.Size = New System.Drawing.Size(420, 63)
        Me.txtProposedSolution.Name = "txtProposedSolution"
        Me.txtProposedSolution.TabIndex = 35
        UltraToolTipInfo13.ToolTipText = "Type the proposed solution."
        UltraToolTipInfo13.ToolTipTitle = "Opportunities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtProposedSolution, UltraToolTipInfo13)
        '
        'frmOpportunity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 680)
        Me.Name = "frmOpportunity"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Opportunities"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOpportunityDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAccountID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxContactID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpCreateDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpExpectedCloseDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpCloseDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPipeline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDiscountPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserNeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProposedSolution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
