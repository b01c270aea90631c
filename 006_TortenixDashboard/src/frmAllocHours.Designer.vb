<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllocHours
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
    Friend WithEvents lblAllocHoursPlanDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAllocHoursPlanDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAmountType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAmountType As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBand1Range As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand1Range As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand1Amount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand1Amount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand2Range As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand2Range As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand2Amount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand2Amount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand3Range As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand3Range As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand3Amount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand3Amount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand4Range As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand4Range As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBand4Amount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numBand4Amount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblActivityGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityGroup As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the description.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the amount type.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 1 range.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 1 amount.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 2 range.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 2 amount.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 3 range.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 3 amount.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 4 range.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the band 4 amount.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the activity group.", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Plans", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblAllocHoursPlanDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtAllocHoursPlanDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblAmountType = New Infragistics.Win.Misc.UltraLabel
        Me.txtAmountType = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBand1Range = New Infragistics.Win.Misc.UltraLabel
        Me.numBand1Range = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand1Amount = New Infragistics.Win.Misc.UltraLabel
        Me.numBand1Amount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand2Range = New Infragistics.Win.Misc.UltraLabel
        Me.numBand2Range = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand2Amount = New Infragistics.Win.Misc.UltraLabel
        Me.numBand2Amount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand3Range = New Infragistics.Win.Misc.UltraLabel
        Me.numBand3Range = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand3Amount = New Infragistics.Win.Misc.UltraLabel
        Me.numBand3Amount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand4Range = New Infragistics.Win.Misc.UltraLabel
        Me.numBand4Range = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblBand4Amount = New Infragistics.Win.Misc.UltraLabel
        Me.numBand4Amount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblActivityGroup = New Infragistics.Win.Misc.UltraLabel
        Me.cbxActivityGroup = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAllocHoursPlanDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand1Range, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand1Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand2Range, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand2Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand3Range, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand3Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand4Range, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBand4Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAllocHoursPlanDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAllocHoursPlanDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAmountType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAmountType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand1Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand1Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand1Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand1Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand2Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand2Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand2Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand2Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand3Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand3Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand3Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand3Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand4Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand4Range)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBand4Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numBand4Amount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityGroup)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 352)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Allocated Hours Plan"
        '
        'lblAllocHoursPlanDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblAllocHoursPlanDsc.Appearance = Appearance1
        Me.lblAllocHoursPlanDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblAllocHoursPlanDsc.Name = "lblAllocHoursPlanDsc"
        Me.lblAllocHoursPlanDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblAllocHoursPlanDsc.TabIndex = 10
        Me.lblAllocHoursPlanDsc.Text = "Description:"
        '
        'txtAllocHoursPlanDsc
        '
        Me.txtAllocHoursPlanDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtAllocHoursPlanDsc.MaxLength = 50
        Me.txtAllocHoursPlanDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtAllocHoursPlanDsc.Name = "txtAllocHoursPlanDsc"
        Me.txtAllocHoursPlanDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the description."
        UltraToolTipInfo1.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAllocHoursPlanDsc, UltraToolTipInfo1)
        '
        'lblAmountType
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblAmountType.Appearance = Appearance2
        Me.lblAmountType.Location = New System.Drawing.Point(9, 62)
        Me.lblAmountType.Name = "lblAmountType"
        Me.lblAmountType.Size = New System.Drawing.Size(140, 23)
        Me.lblAmountType.TabIndex = 12
        Me.lblAmountType.Text = "Amount Type:"
        '
        'txtAmountType
        '
        Me.txtAmountType.Location = New System.Drawing.Point(155, 62)
        Me.txtAmountType.MaxLength = 1
        Me.txtAmountType.Size = New System.Drawing.Size(211, 21)
        Me.txtAmountType.Name = "txtAmountType"
        Me.txtAmountType.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the amount type."
        UltraToolTipInfo2.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAmountType, UltraToolTipInfo2)
        '
        'lblBand1Range
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblBand1Range.Appearance = Appearance3
        Me.lblBand1Range.Location = New System.Drawing.Point(9, 89)
        Me.lblBand1Range.Name = "lblBand1Range"
        Me.lblBand1Range.Size = New System.Drawing.Size(140, 23)
        Me.lblBand1Range.TabIndex = 14
        Me.lblBand1Range.Text = "Band 1 Range:"
        '
        'numBand1Range
        '
        Me.numBand1Range.Location = New System.Drawing.Point(155, 89)
        Me.numBand1Range.MinValue = -2147483648
        Me.numBand1Range.MaxValue = 2147483647
        Me.numBand1Range.Size = New System.Drawing.Size(120, 21)
        Me.numBand1Range.Name = "numBand1Range"
        Me.numBand1Range.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the band 1 range."
        UltraToolTipInfo3.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand1Range, UltraToolTipInfo3)
        '
        'lblBand1Amount
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblBand1Amount.Appearance = Appearance4
        Me.lblBand1Amount.Location = New System.Drawing.Point(9, 116)
        Me.lblBand1Amount.Name = "lblBand1Amount"
        Me.lblBand1Amount.Size = New System.Drawing.Size(140, 23)
        Me.lblBand1Amount.TabIndex = 16
        Me.lblBand1Amount.Text = "Band 1 Amount:"
        '
        'numBand1Amount
        '
        Me.numBand1Amount.Location = New System.Drawing.Point(155, 116)
        Me.numBand1Amount.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numBand1Amount.DecimalPlaces = 2
        Me.numBand1Amount.Size = New System.Drawing.Size(120, 21)
        Me.numBand1Amount.Name = "numBand1Amount"
        Me.numBand1Amount.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Type the band 1 amount."
        UltraToolTipInfo4.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand1Amount, UltraToolTipInfo4)
        '
        'lblBand2Range
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblBand2Range.Appearance = Appearance5
        Me.lblBand2Range.Location = New System.Drawing.Point(9, 143)
        Me.lblBand2Range.Name = "lblBand2Range"
        Me.lblBand2Range.Size = New System.Drawing.Size(140, 23)
        Me.lblBand2Range.TabIndex = 18
        Me.lblBand2Range.Text = "Band 2 Range:"
        '
        'numBand2Range
        '
        Me.numBand2Range.Location = New System.Drawing.Point(155, 143)
        Me.numBand2Range.MinValue = -2147483648
        Me.numBand2Range.MaxValue = 2147483647
        Me.numBand2Range.Size = New System.Drawing.Size(120, 21)
        Me.numBand2Range.Name = "numBand2Range"
        Me.numBand2Range.TabIndex = 19
        UltraToolTipInfo5.ToolTipText = "Type the band 2 range."
        UltraToolTipInfo5.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand2Range, UltraToolTipInfo5)
        '
        'lblBand2Amount
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblBand2Amount.Appearance = Appearance6
        Me.lblBand2Amount.Location = New System.Drawing.Point(9, 170)
        Me.lblBand2Amount.Name = "lblBand2Amount"
        Me.lblBand2Amount.Size = New System.Drawing.Size(140, 23)
        Me.lblBand2Amount.TabIndex = 20
        Me.lblBand2Amount.Text = "Band 2 Amount:"
        '
        'numBand2Amount
        '
        Me.numBand2Amount.Location = New System.Drawing.Point(155, 170)
        Me.numBand2Amount.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numBand2Amount.DecimalPlaces = 2
        Me.numBand2Amount.Size = New System.Drawing.Size(120, 21)
        Me.numBand2Amount.Name = "numBand2Amount"
        Me.numBand2Amount.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Type the band 2 amount."
        UltraToolTipInfo6.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand2Amount, UltraToolTipInfo6)
        '
        'lblBand3Range
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblBand3Range.Appearance = Appearance7
        Me.lblBand3Range.Location = New System.Drawing.Point(9, 197)
        Me.lblBand3Range.Name = "lblBand3Range"
        Me.lblBand3Range.Size = New System.Drawing.Size(140, 23)
        Me.lblBand3Range.TabIndex = 22
        Me.lblBand3Range.Text = "Band 3 Range:"
        '
        'numBand3Range
        '
        Me.numBand3Range.Location = New System.Drawing.Point(155, 197)
        Me.numBand3Range.MinValue = -2147483648
        Me.numBand3Range.MaxValue = 2147483647
        Me.numBand3Range.Size = New System.Drawing.Size(120, 21)
        Me.numBand3Range.Name = "numBand3Range"
        Me.numBand3Range.TabIndex = 23
        UltraToolTipInfo7.ToolTipText = "Type the band 3 range."
        UltraToolTipInfo7.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand3Range, UltraToolTipInfo7)
        '
        'lblBand3Amount
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblBand3Amount.Appearance = Appearance8
        Me.lblBand3Amount.Location = New System.Drawing.Point(9, 224)
        Me.lblBand3Amount.Name = "lblBand3Amount"
        Me.lblBand3Amount.Size = New System.Drawing.Size(140, 23)
        Me.lblBand3Amount.TabIndex = 24
        Me.lblBand3Amount.Text = "Band 3 Amount:"
        '
        'numBand3Amount
        '
        Me.numBand3Amount.Location = New System.Drawing.Point(155, 224)
        Me.numBand3Amount.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numBand3Amount.DecimalPlaces = 2
        Me.numBand3Amount.Size = New System.Drawing.Size(120, 21)
        Me.numBand3Amount.Name = "numBand3Amount"
        Me.numBand3Amount.TabIndex = 25
        UltraToolTipInfo8.ToolTipText = "Type the band 3 amount."
        UltraToolTipInfo8.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand3Amount, UltraToolTipInfo8)
        '
        'lblBand4Range
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblBand4Range.Appearance = Appearance9
        Me.lblBand4Range.Location = New System.Drawing.Point(9, 251)
        Me.lblBand4Range.Name = "lblBand4Range"
        Me.lblBand4Range.Size = New System.Drawing.Size(140, 23)
        Me.lblBand4Range.TabIndex = 26
        Me.lblBand4Range.Text = "Band 4 Range:"
        '
        'numBand4Range
        '
        Me.numBand4Range.Location = New System.Drawing.Point(155, 251)
        Me.numBand4Range.MinValue = -2147483648
        Me.numBand4Range.MaxValue = 2147483647
        Me.numBand4Range.Size = New System.Drawing.Size(120, 21)
        Me.numBand4Range.Name = "numBand4Range"
        Me.numBand4Range.TabIndex = 27
        UltraToolTipInfo9.ToolTipText = "Type the band 4 range."
        UltraToolTipInfo9.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand4Range, UltraToolTipInfo9)
        '
        'lblBand4Amount
        '
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblBand4Amount.Appearance = Appearance10
        Me.lblBand4Amount.Location = New System.Drawing.Point(9, 278)
        Me.lblBand4Amount.Name = "lblBand4Amount"
        Me.lblBand4Amount.Size = New System.Drawing.Size(140, 23)
        Me.lblBand4Amount.TabIndex = 28
        Me.lblBand4Amount.Text = "Band 4 Amount:"
        '
        'numBand4Amount
        '
        Me.numBand4Amount.Location = New System.Drawing.Point(155, 278)
        Me.numBand4Amount.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numBand4Amount.DecimalPlaces = 2
        Me.numBand4Amount.Size = New System.Drawing.Size(120, 21)
        Me.numBand4Amount.Name = "numBand4Amount"
        Me.numBand4Amount.TabIndex = 29
        UltraToolTipInfo10.ToolTipText = "Type the band 4 amount."
        UltraToolTipInfo10.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numBand4Amount, UltraToolTipInfo10)
        '
        'lblActivityGroup
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblActivityGroup.Appearance = Appearance11
        Me.lblActivityGroup.Location = New System.Drawing.Point(9, 305)
        Me.lblActivityGroup.Name = "lblActivityGroup"
        Me.lblActivityGroup.Size = New System.Drawing.Size(140, 23)
        Me.lblActivityGroup.TabIndex = 30
        Me.lblActivityGroup.Text = "Activity Group:"
        '
        'cbxActivityGroup
        '
        Me.cbxActivityGroup.Location = New System.Drawing.Point(155, 305)
        Me.cbxActivityGroup.LimitToList = True
        Me.cbxActivityGroup.Size = New System.Drawing.Size(211, 21)
        Me.cbxActivityGroup.Name = "cbxActivityGroup"
        Me.cbxActivityGroup.TabIndex = 31
        UltraToolTipInfo11.ToolTipText = "Select the activity group."
        UltraToolTipInfo11.ToolTipTitle = "Allocated Hours Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityGroup, UltraToolTipInfo11)
        '
        'frmAllocHours
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 542)
        Me.Name = "frmAllocHours"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Allocated Hours Plans"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAllocHoursPlanDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand1Range, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand1Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand2Range, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand2Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand3Range, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand3Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand4Range, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBand4Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
