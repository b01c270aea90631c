<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCreditAnalysis
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByActivityGroup As System.Windows.Forms.RadioButton
    Friend WithEvents rdoByCreditReason As System.Windows.Forms.RadioButton
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Analyse by Activity Group ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Analyse by Credit Reason", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select items to include on report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByActivityGroup = New System.Windows.Forms.RadioButton()
        Me.rdoByCreditReason = New System.Windows.Forms.RadioButton()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByCreditReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(612, 290)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(240, 54)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpToDate.TabIndex = 36
        UltraToolTipInfo10.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo10)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(117, 54)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpFromDate.TabIndex = 35
        UltraToolTipInfo14.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo14)
        '
        'lblToDate
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance2
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(211, 58)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(23, 23)
        Me.lblToDate.TabIndex = 34
        Me.lblToDate.Text = "To:"
        '
        'lblFromDate
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance22
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(11, 58)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(100, 23)
        Me.lblFromDate.TabIndex = 33
        Me.lblFromDate.Text = "From Date:"
        '
        'rdoByActivityGroup
        '
        Me.rdoByActivityGroup.BackColor = System.Drawing.Color.Transparent
        Me.rdoByActivityGroup.Location = New System.Drawing.Point(51, 123)
        Me.rdoByActivityGroup.Name = "rdoByActivityGroup"
        Me.rdoByActivityGroup.Size = New System.Drawing.Size(328, 28)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByActivityGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByActivityGroup.TabIndex = 38
        Me.rdoByActivityGroup.Text = "Analyse By Activity Group"
        UltraToolTipInfo28.ToolTipText = "Analyse by Activity Group "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByActivityGroup, UltraToolTipInfo28)
        Me.rdoByActivityGroup.UseVisualStyleBackColor = False
        Me.rdoByActivityGroup.Visible = False
        '
        'rdoByCreditReason
        '
        Me.rdoByCreditReason.BackColor = System.Drawing.Color.Transparent
        Me.rdoByCreditReason.Checked = True
        Me.rdoByCreditReason.Location = New System.Drawing.Point(51, 100)
        Me.rdoByCreditReason.Name = "rdoByCreditReason"
        Me.rdoByCreditReason.Size = New System.Drawing.Size(165, 22)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByCreditReason, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByCreditReason.TabIndex = 37
        Me.rdoByCreditReason.TabStop = True
        Me.rdoByCreditReason.Text = "Analyse By Credit Reason"
        UltraToolTipInfo41.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo41.ToolTipText = "Analyse by Credit Reason"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByCreditReason, UltraToolTipInfo41)
        Me.rdoByCreditReason.UseVisualStyleBackColor = False
        Me.rdoByCreditReason.Visible = False
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.optAccountType)
        Me.gbxInclude.Location = New System.Drawing.Point(358, 17)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(191, 116)
        Me.gbxInclude.TabIndex = 109
        Me.gbxInclude.Text = "Include"
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem17.DataValue = "A"
        ValueListItem17.DisplayText = "All"
        ValueListItem18.DataValue = "P"
        ValueListItem18.DisplayText = "Individual"
        ValueListItem19.DataValue = "O"
        ValueListItem19.DisplayText = "Organisation"
        ValueListItem20.DataValue = "S"
        ValueListItem20.DisplayText = "School"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(16, 18)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(105, 92)
        Me.optAccountType.TabIndex = 107
        Me.optAccountType.Text = "All"
        UltraToolTipInfo42.ToolTipText = "Select items to include on report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo42)
        '
        'frmPrintCreditAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(612, 479)
        Me.Name = "frmPrintCreditAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Credit Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
