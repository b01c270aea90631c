<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindCheque
    Inherits Tortenix.Dashboard.frmProcessBase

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
    Friend WithEvents lblCheque As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgDebtors As Infragistics.Win.UltraWinGrid.UltraGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Cheque Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Cheques", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Cheque or Invoice Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.lblCheque = New Infragistics.Win.Misc.UltraLabel()
        Me.dgDebtors = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.txtNumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optSearchBy = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDebtors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSearchBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.optSearchBy)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCheque)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNumber)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgDebtors)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(426, 268)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.dgDebtors, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.txtNumber, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.lblCheque, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.optSearchBy, 0)
        '
        'lblCheque
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblCheque.Appearance = Appearance1
        Me.lblCheque.Location = New System.Drawing.Point(-7, 43)
        Me.lblCheque.Name = "lblCheque"
        Me.lblCheque.Size = New System.Drawing.Size(91, 21)
        Me.lblCheque.TabIndex = 7
        Me.lblCheque.Text = "Cheque Number:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type the number of<br/>the cheque you want<br/>to find.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Cheque Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCheque, UltraToolTipInfo1)
        '
        'dgDebtors
        '
        Me.dgDebtors.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDebtors.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgDebtors.Location = New System.Drawing.Point(0, 73)
        Me.dgDebtors.Name = "dgDebtors"
        Me.dgDebtors.Size = New System.Drawing.Size(424, 176)
        Me.dgDebtors.TabIndex = 25
        UltraToolTipInfo2.ToolTipTextFormatted = "Results are shwon here."
        UltraToolTipInfo2.ToolTipTitle = "Cheques"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgDebtors, UltraToolTipInfo2)
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(88, 40)
        Me.txtNumber.MaxLength = 8
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(100, 21)
        Me.txtNumber.TabIndex = 26
        UltraToolTipInfo3.ToolTipTextFormatted = "Type the number of<br/>the cheque or invoice<br/>you want to find.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Cheque or Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNumber, UltraToolTipInfo3)
        '
        'optSearchBy
        '
        Me.optSearchBy.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSearchBy.CheckedIndex = 0
        ValueListItem1.DataValue = "ChequeNo"
        ValueListItem1.DisplayText = "Cheque No"
        ValueListItem2.DataValue = "InvoiceNo"
        ValueListItem2.DisplayText = "Invoice No"
        Me.optSearchBy.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optSearchBy.Location = New System.Drawing.Point(22, 17)
        Me.optSearchBy.Name = "optSearchBy"
        Me.optSearchBy.Size = New System.Drawing.Size(167, 18)
        Me.optSearchBy.TabIndex = 27
        Me.optSearchBy.Text = "Cheque No"
        '
        'frmFindCheque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(434, 432)
        Me.Name = "frmFindCheque"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Find Debtor"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDebtors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSearchBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents optSearchBy As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
