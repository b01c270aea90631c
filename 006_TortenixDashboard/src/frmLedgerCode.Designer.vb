<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLedgerCode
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
    Friend WithEvents lblLedgerCodeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLedgerCodeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLedgerCodeShortDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLedgerCodeShortDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblExternalSyncCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtExternalSyncCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkRequiresFinanceSync As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the ledger code.", Infragistics.Win.ToolTipImage.[Default], "Ledger Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the short description.", Infragistics.Win.ToolTipImage.[Default], "Ledger Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the external sync code.", Infragistics.Win.ToolTipImage.[Default], "Ledger Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if requires finance sync.", Infragistics.Win.ToolTipImage.[Default], "Ledger Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblLedgerCodeDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtLedgerCodeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblLedgerCodeShortDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtLedgerCodeShortDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblExternalSyncCode = New Infragistics.Win.Misc.UltraLabel
        Me.txtExternalSyncCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkRequiresFinanceSync = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLedgerCodeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLedgerCodeShortDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExternalSyncCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequiresFinanceSync, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCodeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLedgerCodeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCodeShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLedgerCodeShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblExternalSyncCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtExternalSyncCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkRequiresFinanceSync)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 163)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Ledger Code"
        '
        'lblLedgerCodeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblLedgerCodeDsc.Appearance = Appearance1
        Me.lblLedgerCodeDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblLedgerCodeDsc.Name = "lblLedgerCodeDsc"
        Me.lblLedgerCodeDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblLedgerCodeDsc.TabIndex = 10
        Me.lblLedgerCodeDsc.Text = "Ledger Code:"
        '
        'txtLedgerCodeDsc
        '
        Me.txtLedgerCodeDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtLedgerCodeDsc.MaxLength = 50
        Me.txtLedgerCodeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtLedgerCodeDsc.Name = "txtLedgerCodeDsc"
        Me.txtLedgerCodeDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the ledger code."
        UltraToolTipInfo1.ToolTipTitle = "Ledger Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLedgerCodeDsc, UltraToolTipInfo1)
        '
        'lblLedgerCodeShortDsc
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblLedgerCodeShortDsc.Appearance = Appearance2
        Me.lblLedgerCodeShortDsc.Location = New System.Drawing.Point(9, 62)
        Me.lblLedgerCodeShortDsc.Name = "lblLedgerCodeShortDsc"
        Me.lblLedgerCodeShortDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblLedgerCodeShortDsc.TabIndex = 12
        Me.lblLedgerCodeShortDsc.Text = "Short Description:"
        '
        'txtLedgerCodeShortDsc
        '
        Me.txtLedgerCodeShortDsc.Location = New System.Drawing.Point(155, 62)
        Me.txtLedgerCodeShortDsc.MaxLength = 20
        Me.txtLedgerCodeShortDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtLedgerCodeShortDsc.Name = "txtLedgerCodeShortDsc"
        Me.txtLedgerCodeShortDsc.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the short description."
        UltraToolTipInfo2.ToolTipTitle = "Ledger Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLedgerCodeShortDsc, UltraToolTipInfo2)
        '
        'lblExternalSyncCode
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblExternalSyncCode.Appearance = Appearance3
        Me.lblExternalSyncCode.Location = New System.Drawing.Point(9, 89)
        Me.lblExternalSyncCode.Name = "lblExternalSyncCode"
        Me.lblExternalSyncCode.Size = New System.Drawing.Size(140, 23)
        Me.lblExternalSyncCode.TabIndex = 14
        Me.lblExternalSyncCode.Text = "External Sync Code:"
        '
        'txtExternalSyncCode
        '
        Me.txtExternalSyncCode.Location = New System.Drawing.Point(155, 89)
        Me.txtExternalSyncCode.MaxLength = 50
        Me.txtExternalSyncCode.Size = New System.Drawing.Size(211, 21)
        Me.txtExternalSyncCode.Name = "txtExternalSyncCode"
        Me.txtExternalSyncCode.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the external sync code."
        UltraToolTipInfo3.ToolTipTitle = "Ledger Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExternalSyncCode, UltraToolTipInfo3)
        '
        'chkRequiresFinanceSync
        '
        Me.chkRequiresFinanceSync.Location = New System.Drawing.Point(155, 116)
        Me.chkRequiresFinanceSync.Size = New System.Drawing.Size(260, 21)
        Me.chkRequiresFinanceSync.Text = "Requires finance sync"
        Me.chkRequiresFinanceSync.Name = "chkRequiresFinanceSync"
        Me.chkRequiresFinanceSync.TabIndex = 16
        UltraToolTipInfo4.ToolTipText = "Tick if requires finance sync."
        UltraToolTipInfo4.ToolTipTitle = "Ledger Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequiresFinanceSync, UltraToolTipInfo4)
        '
        'frmLedgerCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 353)
        Me.Name = "frmLedgerCode"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Ledger Codes"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLedgerCodeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLedgerCodeShortDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExternalSyncCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequiresFinanceSync, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
