Imports Infragistics.Win
Imports Infragistics.Win.AppStyling
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolBars
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllocateDebtorTransactions
    Inherits Tortenix.Dashboard.frmProcessBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date to allocate the transactions on or before", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkClearCurrentAllocations = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpUntilDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClearCurrentAllocations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpUntilDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpUntilDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(600, 216)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 380)
        Me.StatusBar.Size = New System.Drawing.Size(600, 25)
        '
        'chkClearCurrentAllocations
        '
        Me.chkClearCurrentAllocations.BackColor = System.Drawing.Color.Transparent
        Me.chkClearCurrentAllocations.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkClearCurrentAllocations.Location = New System.Drawing.Point(73, 34)
        Me.chkClearCurrentAllocations.Name = "chkClearCurrentAllocations"
        Me.chkClearCurrentAllocations.Size = New System.Drawing.Size(294, 14)
        Me.chkClearCurrentAllocations.TabIndex = 32
        Me.chkClearCurrentAllocations.Text = "Clear Current Allocations"
        '
        'Label1
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.Label1.Appearance = Appearance1
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(73, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(346, 49)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Tick this box if you want to clear all current allocations and re-allocate all le" & _
    "dger transactions.  Only use this option if there is a problem balancing the led" & _
    "ger."
        '
        'dtpUntilDate
        '
        Me.dtpUntilDate.Location = New System.Drawing.Point(223, 51)
        Me.dtpUntilDate.Name = "dtpUntilDate"
        Me.dtpUntilDate.Size = New System.Drawing.Size(86, 21)
        Me.dtpUntilDate.TabIndex = 2
        UltraToolTipInfo1.ToolTipText = "Select the relevant date to allocate the transactions on or before"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpUntilDate, UltraToolTipInfo1)
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 55)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(217, 23)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "Allocate transactions posted on or before:"
        '
        'frmAllocateDebtorTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(600, 405)
        Me.Name = "frmAllocateDebtorTransactions"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Allocate Ledger Balances"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClearCurrentAllocations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpUntilDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkClearCurrentAllocations As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpUntilDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel1 As UltraLabel
End Class
