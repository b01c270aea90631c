<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherContract
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant teacher from drop down menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select which category of teachers are shown in report", Infragistics.Win.ToolTipImage.[Default], "Employment Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintTeacherContract))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant date range for report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optContractStaff = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.TortenixProvisionType1 = New Tortenix.Dashboard.TortenixProvisionType()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optContractStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.optContractStaff)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixProvisionType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(651, 233)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(188, 111)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(192, 22)
        Me.cbxTeacher.TabIndex = 0
        Me.cbxTeacher.TabStop = False
        UltraToolTipInfo1.ToolTipText = "Select relevant teacher from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo1)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacher.Location = New System.Drawing.Point(112, 111)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(67, 24)
        Me.chkTeacher.TabIndex = 5
        Me.chkTeacher.Text = "Teacher:"
        UltraToolTipInfo2.ToolTipText = "Tick for specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo2)
        '
        'optContractStaff
        '
        Me.optContractStaff.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optContractStaff.CheckedIndex = 0
        ValueListItem1.DataValue = CType(9, Byte)
        ValueListItem1.DisplayText = "All"
        ValueListItem2.DataValue = CType(0, Byte)
        ValueListItem2.DisplayText = "Claim"
        ValueListItem3.DataValue = CType(1, Byte)
        ValueListItem3.DisplayText = "Contract"
        ValueListItem4.DataValue = CType(2, Byte)
        ValueListItem4.DisplayText = "Sub Contract"
        Me.optContractStaff.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optContractStaff.ItemSpacingVertical = 6
        Me.optContractStaff.Location = New System.Drawing.Point(427, 111)
        Me.optContractStaff.Name = "optContractStaff"
        Me.optContractStaff.Size = New System.Drawing.Size(96, 100)
        Me.optContractStaff.TabIndex = 10
        Me.optContractStaff.Text = "All"
        UltraToolTipInfo3.ToolTipText = "Select which category of teachers are shown in report"
        UltraToolTipInfo3.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        UltraToolTipInfo3.ToolTipTitle = "Employment Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optContractStaff, UltraToolTipInfo3)
        '
        'TortenixProvisionType1
        '
        Me.TortenixProvisionType1.AdhocDateRangeRequired = False
        Me.TortenixProvisionType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixProvisionType1.Location = New System.Drawing.Point(67, 16)
        Me.TortenixProvisionType1.Name = "TortenixProvisionType1"
        Me.TortenixProvisionType1.PeriodYear = 0
        Me.TortenixProvisionType1.ProvisionPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.ProvisionPeriodType = "T"
        Me.TortenixProvisionType1.ProvisionType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.Size = New System.Drawing.Size(320, 89)
        Me.TortenixProvisionType1.TabIndex = 0
        UltraToolTipInfo4.ToolTipText = "Select relevant date range for report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixProvisionType1, UltraToolTipInfo4)
        '
        'frmPrintTeacherContract
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 422)
        Me.Name = "frmPrintTeacherContract"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Contract"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optContractStaff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optContractStaff As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TortenixProvisionType1 As Tortenix.Dashboard.TortenixProvisionType
End Class
