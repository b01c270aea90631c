<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSummonsAdded
    Inherits frmSingleBase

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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDLInvoice", -1)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransDate")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransValue")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DueDate")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PrintRequired")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderNo")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceHeading")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FootNotes")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RequiresFinanceSync")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceSetId")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SummonsID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChasePaymentDate")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateRuleResults")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorBillingAdjustments")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorsLetters")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLCredits")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLCreditSubmissions")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblInvoiceSet")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSummon")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceLines")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMemberBillingPeriodBySponsorInvoiceTransID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMemberBillingPeriodByInvoiceTransID")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitions")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilBillingPeriodByInvoiceTransID")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilBillingPeriodBySubsidyInvoiceTransID")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionCredits")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblQuotes")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceApplications")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanBillingPeriodByInvoiceTransID")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanBillingPeriodBySubsidyInvoiceTransID")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBillings")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionApplicationByInvoiceTransID")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionApplicationBySponsorInvoiceTransID")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMemberBillingPeriodByInvoiceTransID")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Summons", 0)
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the reference for the summons", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter any relevant notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the total cost of court proceedings", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date of court hearing", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include a judgement day", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include a satisfied date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the satisfied date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dgInvoice = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TblDLInvoiceBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.lblRef = New Infragistics.Win.Misc.UltraLabel()
        Me.lblJudgeCost = New Infragistics.Win.Misc.UltraLabel()
        Me.nupJudgementCost = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.dtpJudgeDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblJudgeDate = New Infragistics.Win.Misc.UltraLabel()
        Me.chkJudgementDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSatisfiedDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpSatisfiedDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblSatisfiedDate = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TblDLInvoiceBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupJudgementCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpJudgeDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJudgementDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSatisfiedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSatisfiedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSatisfiedDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpSatisfiedDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSatisfiedDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkJudgementDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblJudgeDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpJudgeDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.nupJudgementCost)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblJudgeCost)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgInvoice)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(431, 494)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dgInvoice
        '
        Me.dgInvoice.DataSource = Me.TblDLInvoiceBindingSource
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgInvoice.DisplayLayout.Appearance = Appearance1
        Me.dgInvoice.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn2.Header.VisiblePosition = 18
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 71
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 60
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 66
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn15.Header.VisiblePosition = 1
        UltraGridColumn15.Width = 51
        UltraGridColumn16.Header.VisiblePosition = 14
        UltraGridColumn16.Hidden = True
        UltraGridColumn16.Width = 61
        UltraGridColumn17.Header.VisiblePosition = 15
        UltraGridColumn17.Width = 96
        UltraGridColumn18.Header.VisiblePosition = 22
        UltraGridColumn19.Header.VisiblePosition = 16
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 17
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 23
        UltraGridColumn22.Header.VisiblePosition = 24
        UltraGridColumn23.Header.VisiblePosition = 25
        UltraGridColumn24.Header.VisiblePosition = 26
        UltraGridColumn25.Header.VisiblePosition = 19
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 21
        UltraGridColumn26.Hidden = True
        UltraGridColumn26.Width = 68
        UltraGridColumn27.Header.VisiblePosition = 27
        UltraGridColumn28.Header.VisiblePosition = 28
        UltraGridColumn29.Header.VisiblePosition = 29
        UltraGridColumn30.Header.VisiblePosition = 30
        UltraGridColumn31.Header.VisiblePosition = 31
        UltraGridColumn32.Header.VisiblePosition = 32
        UltraGridColumn33.Header.VisiblePosition = 33
        UltraGridColumn34.Header.VisiblePosition = 34
        UltraGridColumn35.Header.VisiblePosition = 35
        UltraGridColumn36.Header.VisiblePosition = 36
        UltraGridColumn37.Header.VisiblePosition = 37
        UltraGridColumn38.Header.VisiblePosition = 38
        UltraGridColumn39.Header.VisiblePosition = 39
        UltraGridColumn40.Header.VisiblePosition = 40
        UltraGridColumn41.Header.VisiblePosition = 41
        UltraGridColumn42.Header.VisiblePosition = 42
        UltraGridColumn43.Header.VisiblePosition = 43
        UltraGridColumn44.Header.VisiblePosition = 20
        UltraGridColumn44.Hidden = True
        UltraGridColumn1.DataType = GetType(Boolean)
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 68
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn1})
        Me.dgInvoice.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgInvoice.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgInvoice.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgInvoice.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgInvoice.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgInvoice.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgInvoice.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgInvoice.DisplayLayout.MaxBandDepth = 1
        Me.dgInvoice.DisplayLayout.MaxColScrollRegions = 1
        Me.dgInvoice.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgInvoice.DisplayLayout.NewBandLoadStyle = Infragistics.Win.UltraWinGrid.NewBandLoadStyle.Hide
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgInvoice.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgInvoice.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgInvoice.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgInvoice.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgInvoice.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgInvoice.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgInvoice.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgInvoice.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgInvoice.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgInvoice.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgInvoice.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgInvoice.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgInvoice.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgInvoice.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgInvoice.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgInvoice.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgInvoice.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgInvoice.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgInvoice.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgInvoice.Location = New System.Drawing.Point(0, 272)
        Me.dgInvoice.Name = "dgInvoice"
        Me.dgInvoice.Size = New System.Drawing.Size(431, 222)
        Me.dgInvoice.TabIndex = 3
        '
        'TblDLInvoiceBindingSource
        '
        Me.TblDLInvoiceBindingSource.DataSource = GetType(Tortenix.DataObject.Models.tblDLInvoice)
        '
        'txtRef
        '
        Me.txtRef.Location = New System.Drawing.Point(140, 157)
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(114, 21)
        Me.txtRef.TabIndex = 5
        UltraToolTipInfo1.ToolTipText = "Enter the reference for the summons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRef, UltraToolTipInfo1)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(140, 200)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(176, 57)
        Me.txtNotes.TabIndex = 6
        UltraToolTipInfo2.ToolTipText = "Enter any relevant notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNotes, UltraToolTipInfo2)
        '
        'lblNotes
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblNotes.Appearance = Appearance13
        Me.lblNotes.Location = New System.Drawing.Point(50, 202)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(79, 23)
        Me.lblNotes.TabIndex = 7
        Me.lblNotes.Text = "Notes:"
        '
        'lblRef
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblRef.Appearance = Appearance14
        Me.lblRef.Location = New System.Drawing.Point(50, 159)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(79, 26)
        Me.lblRef.TabIndex = 8
        Me.lblRef.Text = "Reference:"
        '
        'lblJudgeCost
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblJudgeCost.Appearance = Appearance15
        Me.lblJudgeCost.Location = New System.Drawing.Point(39, 80)
        Me.lblJudgeCost.Name = "lblJudgeCost"
        Me.lblJudgeCost.Size = New System.Drawing.Size(90, 23)
        Me.lblJudgeCost.TabIndex = 9
        Me.lblJudgeCost.Text = "Judgement Cost:"
        Me.lblJudgeCost.Visible = False
        '
        'nupJudgementCost
        '
        Me.nupJudgementCost.Location = New System.Drawing.Point(140, 77)
        Me.nupJudgementCost.Name = "nupJudgementCost"
        Me.nupJudgementCost.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Decimal]
        Me.nupJudgementCost.Size = New System.Drawing.Size(114, 21)
        Me.nupJudgementCost.TabIndex = 11
        UltraToolTipInfo3.ToolTipText = "Enter the total cost of court proceedings"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nupJudgementCost, UltraToolTipInfo3)
        Me.nupJudgementCost.Visible = False
        '
        'dtpJudgeDate
        '
        Me.dtpJudgeDate.Location = New System.Drawing.Point(165, 33)
        Me.dtpJudgeDate.Name = "dtpJudgeDate"
        Me.dtpJudgeDate.Size = New System.Drawing.Size(89, 21)
        Me.dtpJudgeDate.TabIndex = 12
        UltraToolTipInfo4.ToolTipText = "Enter the date of court hearing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpJudgeDate, UltraToolTipInfo4)
        Me.dtpJudgeDate.Value = Nothing
        Me.dtpJudgeDate.Visible = False
        '
        'lblJudgeDate
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblJudgeDate.Appearance = Appearance16
        Me.lblJudgeDate.Location = New System.Drawing.Point(29, 35)
        Me.lblJudgeDate.Name = "lblJudgeDate"
        Me.lblJudgeDate.Size = New System.Drawing.Size(100, 23)
        Me.lblJudgeDate.TabIndex = 13
        Me.lblJudgeDate.Text = "Judgement Date:"
        '
        'chkJudgementDate
        '
        Me.chkJudgementDate.Location = New System.Drawing.Point(140, 33)
        Me.chkJudgementDate.Name = "chkJudgementDate"
        Me.chkJudgementDate.Size = New System.Drawing.Size(19, 20)
        Me.chkJudgementDate.TabIndex = 14
        UltraToolTipInfo5.ToolTipText = "Tick to include a judgement day"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkJudgementDate, UltraToolTipInfo5)
        '
        'chkSatisfiedDate
        '
        Me.chkSatisfiedDate.Location = New System.Drawing.Point(140, 119)
        Me.chkSatisfiedDate.Name = "chkSatisfiedDate"
        Me.chkSatisfiedDate.Size = New System.Drawing.Size(20, 20)
        Me.chkSatisfiedDate.TabIndex = 15
        UltraToolTipInfo6.ToolTipText = "Tick to include a satisfied date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSatisfiedDate, UltraToolTipInfo6)
        '
        'dtpSatisfiedDate
        '
        Me.dtpSatisfiedDate.Location = New System.Drawing.Point(165, 119)
        Me.dtpSatisfiedDate.Name = "dtpSatisfiedDate"
        Me.dtpSatisfiedDate.Size = New System.Drawing.Size(89, 21)
        Me.dtpSatisfiedDate.TabIndex = 16
        UltraToolTipInfo7.ToolTipText = "Enter the satisfied date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpSatisfiedDate, UltraToolTipInfo7)
        Me.dtpSatisfiedDate.Value = Nothing
        Me.dtpSatisfiedDate.Visible = False
        '
        'lblSatisfiedDate
        '
        Me.lblSatisfiedDate.Location = New System.Drawing.Point(39, 122)
        Me.lblSatisfiedDate.Name = "lblSatisfiedDate"
        Me.lblSatisfiedDate.Size = New System.Drawing.Size(90, 23)
        Me.lblSatisfiedDate.TabIndex = 17
        Me.lblSatisfiedDate.Text = "Satisfied Date:"
        '
        'frmSummonsAdded
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 683)
        Me.Name = "frmSummonsAdded"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Tag = ""
        Me.Text = "Summons Added"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TblDLInvoiceBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupJudgementCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpJudgeDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJudgementDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSatisfiedDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSatisfiedDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgInvoice As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TblDLInvoiceBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblJudgeCost As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblRef As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents nupJudgementCost As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblJudgeDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpJudgeDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkJudgementDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSatisfiedDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpSatisfiedDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblSatisfiedDate As Infragistics.Win.Misc.UltraLabel
End Class
