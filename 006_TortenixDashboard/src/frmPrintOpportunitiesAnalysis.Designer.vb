<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintOpportunitiesAnalysis
    Inherits frmPrintBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.chkDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.optReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(539, 235)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(248, 35)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpToDate.TabIndex = 4
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(101, 35)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpFromDate.TabIndex = 2
        '
        'lblToDate
        '
        Me.lblToDate.Location = New System.Drawing.Point(195, 39)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(47, 23)
        Me.lblToDate.TabIndex = 6
        Me.lblToDate.Text = "To Date:"
        '
        'lblFromDate
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance1
        Me.lblFromDate.Location = New System.Drawing.Point(34, 39)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(61, 23)
        Me.lblFromDate.TabIndex = 3
        Me.lblFromDate.Text = "From Date:"
        '
        'chkDepartment
        '
        Me.chkDepartment.Location = New System.Drawing.Point(101, 84)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.Size = New System.Drawing.Size(17, 20)
        Me.chkDepartment.TabIndex = 9
        '
        'cbxDepartment
        '
        Me.cbxDepartment.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Location = New System.Drawing.Point(124, 83)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(255, 22)
        Me.cbxDepartment.TabIndex = 8
        UltraToolTipInfo1.ToolTipText = "Select relevant school from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo1)
        Me.cbxDepartment.Visible = False
        '
        'UltraLabel1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 84)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel1.TabIndex = 10
        Me.UltraLabel1.Text = "Department"
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.optReportType.CheckedIndex = 0
        ValueListItem1.DataValue = "D"
        ValueListItem1.DisplayText = "Detail"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Summary"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optReportType.ItemSpacingVertical = 15
        Me.optReportType.Location = New System.Drawing.Point(124, 126)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(140, 66)
        Me.optReportType.TabIndex = 11
        Me.optReportType.Text = "Detail"
        '
        'frmPrintOpportunitiesAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 424)
        Me.Name = "frmPrintOpportunitiesAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Opportunities"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkDepartment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
