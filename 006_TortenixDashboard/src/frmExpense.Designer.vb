<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpense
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
    Friend WithEvents lblExpenseDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtExpenseDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of an Expense.", Infragistics.Win.ToolTipImage.Default, "Expense", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of an Expense.", Infragistics.Win.ToolTipImage.Default, "Expense", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "VATCode", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "VATCode", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblExpenseDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtExpenseDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblVatCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxVatCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExpenseDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVatCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVatCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVatCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblExpenseDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtExpenseDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 117)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Asset"
        '
        'lblExpenseDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblExpenseDsc.Appearance = Appearance1
        Me.lblExpenseDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblExpenseDsc.Name = "lblExpenseDsc"
        Me.lblExpenseDsc.Size = New System.Drawing.Size(51, 23)
        Me.lblExpenseDsc.TabIndex = 10
        Me.lblExpenseDsc.Text = "Expense:"
        UltraToolTipInfo1.ToolTipText = "Type the name of an Expense."
        UltraToolTipInfo1.ToolTipTitle = "Expense"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblExpenseDsc, UltraToolTipInfo1)
        '
        'txtExpenseDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtExpenseDsc, Tortenix.CoreV4.EnableType.Always)
        Me.txtExpenseDsc.Location = New System.Drawing.Point(88, 35)
        Me.txtExpenseDsc.MaxLength = 30
        Me.txtExpenseDsc.Name = "txtExpenseDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtExpenseDsc, 2)
        Me.txtExpenseDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtExpenseDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of an Expense."
        UltraToolTipInfo2.ToolTipTitle = "Expense"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExpenseDsc, UltraToolTipInfo2)
        '
        'lblVatCode
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblVatCode.Appearance = Appearance2
        Me.lblVatCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblVatCode.Location = New System.Drawing.Point(9, 64)
        Me.lblVatCode.Name = "lblVatCode"
        Me.lblVatCode.Size = New System.Drawing.Size(73, 23)
        Me.lblVatCode.TabIndex = 12
        Me.lblVatCode.Text = "VAT Code:"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select the appropriate VATCode"
        UltraToolTipInfo3.ToolTipTitle = "VATCode"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblVatCode, UltraToolTipInfo3)
        '
        'cbxVatCode
        '
        Me.cbxVatCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxVatCode.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.cbxVatCode.LimitToList = True
        Me.cbxVatCode.Location = New System.Drawing.Point(88, 64)
        Me.cbxVatCode.MaxDropDownItems = 10
        Me.cbxVatCode.Name = "cbxVatCode"
        Me.cbxVatCode.Size = New System.Drawing.Size(211, 22)
        Me.cbxVatCode.TabIndex = 13
        UltraToolTipInfo4.ToolTipTextFormatted = "Select the appropriate VATCode"
        UltraToolTipInfo4.ToolTipTitle = "VATCode"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVatCode, UltraToolTipInfo4)
        '
        'frmExpense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 306)
        Me.Name = "frmExpense"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Expenses"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExpenseDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVatCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVatCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxVatCode As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
