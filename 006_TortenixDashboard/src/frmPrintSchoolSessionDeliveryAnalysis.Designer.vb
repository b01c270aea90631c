<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSchoolSessionDeliveryAnalysis
    Inherits frmPrintBase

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific School", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from menu", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixProvisionType1 = New TortenixProvisionType()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixProvisionType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(502, 305)
        '
        'InboxControlStyler1
        '
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkSchool
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkSchool.Appearance = Appearance1
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(42, 153)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(64, 24)
        Me.chkSchool.TabIndex = 45
        Me.chkSchool.Text = "School"
        UltraToolTipInfo1.ToolTipText = "Tick for specific School"
        UltraToolTipInfo1.ToolTipTextFormatted = "To print schedules for<br/>one school only, tick&edsp;<br/>the box and select a<br/>" & _
    "school from the list.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo1)
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(112, 153)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(240, 22)
        Me.cbxSchool.TabIndex = 49
        UltraToolTipInfo2.ToolTipText = "Select relevant school from menu"
        UltraToolTipInfo2.ToolTipTextFormatted = "To print schedules for<br/>one school only, tick&edsp;<br/>the box and select a<br/>" & _
    "school from the list.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo2)
        Me.cbxSchool.Visible = False
        '
        'TortenixProvisionType1
        '
        Me.TortenixProvisionType1.AdhocDateRangeRequired = False
        Me.TortenixProvisionType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixProvisionType1.Location = New System.Drawing.Point(39, 37)
        Me.TortenixProvisionType1.Name = "TortenixProvisionType1"
        Me.TortenixProvisionType1.PeriodYear = 0
        Me.TortenixProvisionType1.ProvisionPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.ProvisionPeriodType = "T"
        Me.TortenixProvisionType1.ProvisionType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.Size = New System.Drawing.Size(313, 80)
        Me.TortenixProvisionType1.TabIndex = 50
        '
        'frmPrintSchoolSessionDeliveryAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(502, 494)
        Me.Name = "frmPrintSchoolSessionDeliveryAnalysis"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print School Session Delivery Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TortenixProvisionType1 As TortenixProvisionType
End Class
