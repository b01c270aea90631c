<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityGroup
    Inherits Tortenix.Dashboard.frmRecordCardBase

    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtActivityGroupDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxActivityType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblActivityType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoContactTime As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOtherDirected As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUnprogrammed As System.Windows.Forms.RadioButton
    Friend WithEvents gbxTeacherContactType As Infragistics.Win.Misc.UltraGroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher Contract Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivityGroup))
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Un-Programmed Time", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Other Directed Time", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Contact Time", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Classification", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Classification", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Type", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtActivityGroupDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxActivityType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivityGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxTeacherContactType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoUnprogrammed = New System.Windows.Forms.RadioButton()
        Me.rdoOtherDirected = New System.Windows.Forms.RadioButton()
        Me.rdoContactTime = New System.Windows.Forms.RadioButton()
        Me.cbxActivityClassification = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityClassification = New Infragistics.Win.Misc.UltraLabel()
        Me.lblVATCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxVATCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityGroupDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTeacherContactType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTeacherContactType.SuspendLayout()
        CType(Me.cbxActivityClassification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityClassification)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityClassification)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtActivityGroupDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxTeacherContactType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(683, 203)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'PadlockExtender1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityGroupDsc, Tortenix.CoreV4.EnableType.Never)
        '
        'txtActivityGroupDsc
        '
        Me.txtActivityGroupDsc.Location = New System.Drawing.Point(127, 29)
        Me.txtActivityGroupDsc.MaxLength = 30
        Me.txtActivityGroupDsc.Name = "txtActivityGroupDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtActivityGroupDsc, 2)
        Me.txtActivityGroupDsc.Size = New System.Drawing.Size(200, 21)
        Me.txtActivityGroupDsc.TabIndex = 1
        UltraToolTipInfo1.ToolTipTextFormatted = "Type the name of the Activity Group"
        UltraToolTipInfo1.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityGroupDsc, UltraToolTipInfo1)
        '
        'cbxActivityType
        '
        Me.cbxActivityType.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivityType.LimitToList = True
        Me.cbxActivityType.Location = New System.Drawing.Point(127, 60)
        Me.cbxActivityType.MaxDropDownItems = 10
        Me.cbxActivityType.MaxLength = 30
        Me.cbxActivityType.Name = "cbxActivityType"
        Me.cbxActivityType.Size = New System.Drawing.Size(200, 22)
        Me.cbxActivityType.TabIndex = 2
        UltraToolTipInfo2.ToolTipTextFormatted = "Select an Activity Type for this<br/>activity group to belong to. <br/>This inform" & _
    "ation is used to <br/>monitor teachers."
        UltraToolTipInfo2.ToolTipTitle = "Activity Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityType, UltraToolTipInfo2)
        '
        'lblActivityType
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblActivityType.Appearance = Appearance2
        Me.lblActivityType.Location = New System.Drawing.Point(21, 60)
        Me.lblActivityType.Name = "lblActivityType"
        Me.lblActivityType.Size = New System.Drawing.Size(100, 23)
        Me.lblActivityType.TabIndex = 0
        Me.lblActivityType.Text = "Activity Type:"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select an Activity Type for this<br/>activity group to belong to. <br/>This inform" & _
    "ation is used to <br/>monitor teachers."
        UltraToolTipInfo3.ToolTipTitle = "Activity Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityType, UltraToolTipInfo3)
        '
        'lblActivityGroup
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblActivityGroup.Appearance = Appearance4
        Me.lblActivityGroup.Location = New System.Drawing.Point(21, 32)
        Me.lblActivityGroup.Name = "lblActivityGroup"
        Me.lblActivityGroup.Size = New System.Drawing.Size(100, 23)
        Me.lblActivityGroup.TabIndex = 0
        Me.lblActivityGroup.Text = "Activity Group:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Type the name of the Activity Group"
        UltraToolTipInfo4.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityGroup, UltraToolTipInfo4)
        '
        'gbxTeacherContactType
        '
        Me.gbxTeacherContactType.Controls.Add(Me.rdoUnprogrammed)
        Me.gbxTeacherContactType.Controls.Add(Me.rdoOtherDirected)
        Me.gbxTeacherContactType.Controls.Add(Me.rdoContactTime)
        Me.gbxTeacherContactType.Location = New System.Drawing.Point(394, 29)
        Me.gbxTeacherContactType.Name = "gbxTeacherContactType"
        Me.gbxTeacherContactType.Size = New System.Drawing.Size(246, 123)
        Me.gbxTeacherContactType.TabIndex = 11
        Me.gbxTeacherContactType.Text = "Teacher Contact Type"
        UltraToolTipInfo5.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo9.ToolTipTextFormatted")
        UltraToolTipInfo5.ToolTipTitle = "Teacher Contract Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxTeacherContactType, UltraToolTipInfo5)
        '
        'rdoUnprogrammed
        '
        Me.rdoUnprogrammed.Location = New System.Drawing.Point(6, 86)
        Me.rdoUnprogrammed.Name = "rdoUnprogrammed"
        Me.rdoUnprogrammed.Size = New System.Drawing.Size(163, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoUnprogrammed, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoUnprogrammed.TabIndex = 14
        Me.rdoUnprogrammed.Text = "Un-Programmed Time"
        UltraToolTipInfo6.ToolTipTextFormatted = "Time allocated for unscheduled<br/> activities such as parent <br/>meetings and al" & _
    "lowances."
        UltraToolTipInfo6.ToolTipTitle = "Un-Programmed Time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoUnprogrammed, UltraToolTipInfo6)
        '
        'rdoOtherDirected
        '
        Me.rdoOtherDirected.Location = New System.Drawing.Point(6, 58)
        Me.rdoOtherDirected.Name = "rdoOtherDirected"
        Me.rdoOtherDirected.Size = New System.Drawing.Size(188, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoOtherDirected, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoOtherDirected.TabIndex = 13
        Me.rdoOtherDirected.Text = "Other Directed Time"
        UltraToolTipInfo7.ToolTipTextFormatted = "Scheduled non-teaching time.<br/> e.g. preparation, marking etc."
        UltraToolTipInfo7.ToolTipTitle = "Other Directed Time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoOtherDirected, UltraToolTipInfo7)
        '
        'rdoContactTime
        '
        Me.rdoContactTime.Checked = True
        Me.rdoContactTime.Location = New System.Drawing.Point(6, 30)
        Me.rdoContactTime.Name = "rdoContactTime"
        Me.rdoContactTime.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoContactTime, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoContactTime.TabIndex = 12
        Me.rdoContactTime.TabStop = True
        Me.rdoContactTime.Text = "Contact Time"
        UltraToolTipInfo8.ToolTipTextFormatted = "Time spent with pupils."
        UltraToolTipInfo8.ToolTipTitle = "Contact Time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoContactTime, UltraToolTipInfo8)
        '
        'cbxActivityClassification
        '
        Me.cbxActivityClassification.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivityClassification.LimitToList = True
        Me.cbxActivityClassification.Location = New System.Drawing.Point(127, 94)
        Me.cbxActivityClassification.MaxDropDownItems = 10
        Me.cbxActivityClassification.MaxLength = 30
        Me.cbxActivityClassification.Name = "cbxActivityClassification"
        Me.cbxActivityClassification.Size = New System.Drawing.Size(200, 22)
        Me.cbxActivityClassification.TabIndex = 7
        UltraToolTipInfo9.ToolTipTextFormatted = "Select the Classification <br/>for this Activity Group."
        UltraToolTipInfo9.ToolTipTitle = "Activity Classification"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityClassification, UltraToolTipInfo9)
        '
        'lblActivityClassification
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblActivityClassification.Appearance = Appearance5
        Me.lblActivityClassification.Location = New System.Drawing.Point(3, 99)
        Me.lblActivityClassification.Name = "lblActivityClassification"
        Me.lblActivityClassification.Size = New System.Drawing.Size(118, 17)
        Me.lblActivityClassification.TabIndex = 0
        Me.lblActivityClassification.Text = "Activity Classification:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Select the Classification <br/>for this Activity Group."
        UltraToolTipInfo10.ToolTipTitle = "Activity Classification"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityClassification, UltraToolTipInfo10)
        '
        'lblVATCode
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblVATCode.Appearance = Appearance6
        Me.lblVATCode.Location = New System.Drawing.Point(21, 128)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(100, 23)
        Me.lblVATCode.TabIndex = 9
        Me.lblVATCode.Text = "VAT Code:"
        UltraToolTipInfo11.ToolTipTextFormatted = "Select an Activity Type for this<br/>activity group to belong to. <br/>This inform" & _
    "ation is used to <br/>monitor teachers."
        UltraToolTipInfo11.ToolTipTitle = "Activity Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblVATCode, UltraToolTipInfo11)
        '
        'cbxVATCode
        '
        Me.cbxVATCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxVATCode.LimitToList = True
        Me.cbxVATCode.Location = New System.Drawing.Point(127, 128)
        Me.cbxVATCode.MaxDropDownItems = 10
        Me.cbxVATCode.MaxLength = 30
        Me.cbxVATCode.Name = "cbxVATCode"
        Me.cbxVATCode.Size = New System.Drawing.Size(200, 22)
        Me.cbxVATCode.TabIndex = 10
        UltraToolTipInfo12.ToolTipTextFormatted = "Select the VAT Code from the list"
        UltraToolTipInfo12.ToolTipTitle = "Activity Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVATCode, UltraToolTipInfo12)
        '
        'frmActivityGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(683, 392)
        Me.Name = "frmActivityGroup"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Activity Groups"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityGroupDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTeacherContactType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTeacherContactType.ResumeLayout(False)
        CType(Me.cbxActivityClassification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxActivityClassification As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblActivityClassification As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblVATCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxVATCode As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
