<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintOpportunities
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
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.optStatus = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxStatus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblGroupBy = New Infragistics.Win.Misc.UltraLabel()
        Me.optGroupBy = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxStatus.SuspendLayout()
        CType(Me.optGroupBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxStatus)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(544, 225)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'optStatus
        '
        Me.optStatus.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optStatus.CheckedIndex = 0
        ValueListItem5.DataValue = CType(0, Byte)
        ValueListItem5.DisplayText = "Open"
        ValueListItem6.DataValue = CType(1, Byte)
        ValueListItem6.DisplayText = "Won & Not Invoiced"
        ValueListItem7.DataValue = CType(4, Byte)
        ValueListItem7.DisplayText = "Won & Invoiced"
        ValueListItem8.DataValue = CType(100, Byte)
        ValueListItem8.DisplayText = "Won "
        ValueListItem9.DataValue = CType(3, Byte)
        ValueListItem9.DisplayText = "Suspended"
        ValueListItem10.DataValue = CType(2, Byte)
        ValueListItem10.DisplayText = "Lost"
        Me.optStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10})
        Me.optStatus.ItemSpacingVertical = 15
        Me.optStatus.Location = New System.Drawing.Point(9, 19)
        Me.optStatus.Name = "optStatus"
        Me.optStatus.Size = New System.Drawing.Size(150, 188)
        Me.optStatus.TabIndex = 0
        Me.optStatus.Text = "Open"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(350, 109)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpFromDate.TabIndex = 2
        '
        'lblFromDate
        '
        Me.lblFromDate.Location = New System.Drawing.Point(283, 113)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(61, 23)
        Me.lblFromDate.TabIndex = 3
        Me.lblFromDate.Text = "From Date:"
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(350, 136)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpToDate.TabIndex = 4
        '
        'lblToDate
        '
        Me.lblToDate.Location = New System.Drawing.Point(297, 140)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(47, 23)
        Me.lblToDate.TabIndex = 6
        Me.lblToDate.Text = "To Date:"
        '
        'gbxStatus
        '
        Me.gbxStatus.Controls.Add(Me.lblGroupBy)
        Me.gbxStatus.Controls.Add(Me.optGroupBy)
        Me.gbxStatus.Controls.Add(Me.lblFromDate)
        Me.gbxStatus.Controls.Add(Me.optStatus)
        Me.gbxStatus.Controls.Add(Me.lblToDate)
        Me.gbxStatus.Controls.Add(Me.dtpToDate)
        Me.gbxStatus.Controls.Add(Me.dtpFromDate)
        Me.gbxStatus.Location = New System.Drawing.Point(12, 6)
        Me.gbxStatus.Name = "gbxStatus"
        Me.gbxStatus.Size = New System.Drawing.Size(520, 213)
        Me.gbxStatus.TabIndex = 7
        Me.gbxStatus.Text = "Status:"
        '
        'lblGroupBy
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblGroupBy.Appearance = Appearance5
        Me.lblGroupBy.Location = New System.Drawing.Point(283, 39)
        Me.lblGroupBy.Name = "lblGroupBy"
        Me.lblGroupBy.Size = New System.Drawing.Size(58, 23)
        Me.lblGroupBy.TabIndex = 8
        Me.lblGroupBy.Text = "Group By:"
        '
        'optGroupBy
        '
        Me.optGroupBy.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optGroupBy.CheckedIndex = 0
        ValueListItem1.DataValue = "P"c
        ValueListItem1.DisplayText = "Pipeline"
        ValueListItem2.DataValue = "E"c
        ValueListItem2.DisplayText = "Expected Date"
        Me.optGroupBy.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optGroupBy.Location = New System.Drawing.Point(350, 39)
        Me.optGroupBy.Name = "optGroupBy"
        Me.optGroupBy.Size = New System.Drawing.Size(98, 53)
        Me.optGroupBy.TabIndex = 7
        Me.optGroupBy.Text = "Pipeline"
        '
        'frmPrintOpportunities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 414)
        Me.Name = "frmPrintOpportunities"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Opportunities"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxStatus.ResumeLayout(False)
        Me.gbxStatus.PerformLayout()
        CType(Me.optGroupBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents optStatus As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxStatus As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblGroupBy As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optGroupBy As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
