<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemission
    Inherits frmRecordCardBase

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
    Friend WithEvents lblRemission As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRemissionDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents rdoValue As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Remission Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Remission Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Value or Percentage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Value or Percentage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Percentage ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Value ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Remission Limit", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRemission))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a year group to remove remissions for older pupils", Infragistics.Win.ToolTipImage.None, "Remission Year Limit", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Remission Limit", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Remission Limit", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblRemission = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRemissionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.rdoPercentage = New System.Windows.Forms.RadioButton()
        Me.rdoValue = New System.Windows.Forms.RadioButton()
        Me.txtConsistentTypePercentage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtConsistentTypeValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.chkLimitToFirst = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.numLimitYear = New System.Windows.Forms.NumericUpDown()
        Me.chkLimRem = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAvailableOnline = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemissionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsistentTypePercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsistentTypeValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLimitToFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLimitYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLimRem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAvailableOnline)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkLimRem)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numLimitYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkLimitToFirst)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtConsistentTypeValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtConsistentTypePercentage)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoPercentage)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRemission)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRemissionDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(751, 227)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblRemission
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblRemission.Appearance = Appearance1
        Me.lblRemission.Location = New System.Drawing.Point(61, 31)
        Me.lblRemission.Name = "lblRemission"
        Me.lblRemission.Size = New System.Drawing.Size(194, 23)
        Me.lblRemission.TabIndex = 0
        Me.lblRemission.Text = "Remission Name:"
        UltraToolTipInfo5.ToolTipTextFormatted = "Type a name for <br/>this Remission"
        UltraToolTipInfo5.ToolTipTitle = "Remission Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblRemission, UltraToolTipInfo5)
        '
        'txtRemissionDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtRemissionDsc, Tortenix.CoreV4.EnableType.[Default])
        Me.txtRemissionDsc.Location = New System.Drawing.Point(261, 27)
        Me.txtRemissionDsc.MaxLength = 50
        Me.txtRemissionDsc.Name = "txtRemissionDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtRemissionDsc, 2)
        Me.txtRemissionDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtRemissionDsc.TabIndex = 5
        UltraToolTipInfo6.ToolTipTextFormatted = "Type a name for <br/>this Remission"
        UltraToolTipInfo6.ToolTipTitle = "Remission Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRemissionDsc, UltraToolTipInfo6)
        '
        'rdoPercentage
        '
        Me.rdoPercentage.Location = New System.Drawing.Point(261, 90)
        Me.rdoPercentage.Name = "rdoPercentage"
        Me.rdoPercentage.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPercentage.TabIndex = 15
        Me.rdoPercentage.TabStop = True
        Me.rdoPercentage.Text = "Percentage"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select whether the Remission is <br/>a value of money or a <br/>percentage of a t" &
    "otal"
        UltraToolTipInfo1.ToolTipTitle = "Value or Percentage"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPercentage, UltraToolTipInfo1)
        '
        'rdoValue
        '
        Me.rdoValue.Location = New System.Drawing.Point(261, 60)
        Me.rdoValue.Name = "rdoValue"
        Me.rdoValue.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoValue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoValue.TabIndex = 10
        Me.rdoValue.TabStop = True
        Me.rdoValue.Text = "Value"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select whether the Remission is <br/>a value of money or a <br/>percentage of a t" &
    "otal"
        UltraToolTipInfo2.ToolTipTitle = "Value or Percentage"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoValue, UltraToolTipInfo2)
        '
        'txtConsistentTypePercentage
        '
        Me.txtConsistentTypePercentage.FormatString = ""
        Me.txtConsistentTypePercentage.Location = New System.Drawing.Point(361, 93)
        Me.txtConsistentTypePercentage.MaskInput = "nnn.nn%"
        Me.txtConsistentTypePercentage.MaxValue = 100
        Me.txtConsistentTypePercentage.MinValue = 0
        Me.txtConsistentTypePercentage.Name = "txtConsistentTypePercentage"
        Me.txtConsistentTypePercentage.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtConsistentTypePercentage.Size = New System.Drawing.Size(66, 21)
        Me.txtConsistentTypePercentage.TabIndex = 0
        Me.txtConsistentTypePercentage.TabStop = False
        UltraToolTipInfo7.ToolTipTextFormatted = "Enter a Percentage for <br/>the Remission"
        UltraToolTipInfo7.ToolTipTitle = "Percentage "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsistentTypePercentage, UltraToolTipInfo7)
        '
        'txtConsistentTypeValue
        '
        Me.txtConsistentTypeValue.Location = New System.Drawing.Point(361, 63)
        Me.txtConsistentTypeValue.MaskInput = "{currency:4.2:c}"
        Me.txtConsistentTypeValue.Name = "txtConsistentTypeValue"
        Me.txtConsistentTypeValue.Size = New System.Drawing.Size(66, 21)
        Me.txtConsistentTypeValue.TabIndex = 0
        Me.txtConsistentTypeValue.TabStop = False
        UltraToolTipInfo8.ToolTipTextFormatted = "Enter a Value for <br/>the Remission"
        UltraToolTipInfo8.ToolTipTitle = "Value "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsistentTypeValue, UltraToolTipInfo8)
        '
        'chkLimitToFirst
        '
        Me.chkLimitToFirst.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLimitToFirst.Location = New System.Drawing.Point(35, 120)
        Me.chkLimitToFirst.Name = "chkLimitToFirst"
        Me.chkLimitToFirst.Size = New System.Drawing.Size(239, 20)
        Me.chkLimitToFirst.TabIndex = 20
        Me.chkLimitToFirst.Text = "Limit to first item a pupil takes of each type"
        UltraToolTipInfo9.ToolTipTextFormatted =
            resources.GetString("UltraToolTipInfo4.ToolTipTextFormatted")
        UltraToolTipInfo9.ToolTipTitle = "Remission Limit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLimitToFirst, UltraToolTipInfo9)
        '
        'numLimitYear
        '
        Me.numLimitYear.Location = New System.Drawing.Point(290, 146)
        Me.numLimitYear.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.numLimitYear.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numLimitYear.Name = "numLimitYear"
        Me.numLimitYear.Size = New System.Drawing.Size(45, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.numLimitYear, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.numLimitYear.TabIndex = 25
        UltraToolTipInfo4.ToolTipText = "Enter a year group to remove remissions for older pupils"
        UltraToolTipInfo4.ToolTipTitle = "Remission Year Limit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numLimitYear, UltraToolTipInfo4)
        Me.numLimitYear.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkLimRem
        '
        Me.chkLimRem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLimRem.Location = New System.Drawing.Point(35, 145)
        Me.chkLimRem.Name = "chkLimRem"
        Me.chkLimRem.Size = New System.Drawing.Size(239, 20)
        Me.chkLimRem.TabIndex = 26
        Me.chkLimRem.Text = "Limit Remission To Max School Year of:"
        UltraToolTipInfo6_1.ToolTipTextFormatted = "Tick the box you want to <br/>enter a year group to remove <br/>remissions for old" &
    "er pupils"
        UltraToolTipInfo6_1.ToolTipTitle = "Remission Limit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLimRem, UltraToolTipInfo6_1)
        '
        'chkAvailableOnline
        '
        Me.chkAvailableOnline.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAvailableOnline.Location = New System.Drawing.Point(164, 171)
        Me.chkAvailableOnline.Name = "chkAvailableOnline"
        Me.chkAvailableOnline.Size = New System.Drawing.Size(110, 20)
        Me.chkAvailableOnline.TabIndex = 27
        Me.chkAvailableOnline.Text = "Available Online:"
        UltraToolTipInfo7_1.ToolTipTitle = "Remission Limit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAvailableOnline, UltraToolTipInfo7_1)
        '
        'frmRemission
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(751, 416)
        Me.Name = "frmRemission"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Remissions"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemissionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsistentTypePercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsistentTypeValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLimitToFirst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLimitYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLimRem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtConsistentTypePercentage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtConsistentTypeValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents chkLimitToFirst As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents numLimitYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLimRem As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvailableOnline As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
