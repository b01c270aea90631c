<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSponsor
    Inherits frmRecordCardBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Percentage ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Percentage ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Value ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Debtor", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Sponsor", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Sponsor", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Debtor", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtConsistentTypeValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.txtConsistentTypePercentage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.rdoPercentage = New System.Windows.Forms.RadioButton()
        Me.rdoValue = New System.Windows.Forms.RadioButton()
        Me.lblDebtor = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSponsorDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDebtorName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDebtor = New Infragistics.Win.Misc.UltraButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsistentTypeValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsistentTypePercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSponsorDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDebtorName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnDebtor)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtDebtorName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtConsistentTypeValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtConsistentTypePercentage)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoPercentage)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDebtor)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSponsorDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(739, 190)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtConsistentTypeValue
        '
        Me.txtConsistentTypeValue.Location = New System.Drawing.Point(337, 103)
        Me.txtConsistentTypeValue.MaskInput = "{currency:4.2:c}"
        Me.txtConsistentTypeValue.Name = "txtConsistentTypeValue"
        Me.txtConsistentTypeValue.Size = New System.Drawing.Size(69, 21)
        Me.txtConsistentTypeValue.TabIndex = 0
        Me.txtConsistentTypeValue.TabStop = False
        UltraToolTipInfo1.ToolTipTextFormatted = "Enter the Monetary Value the sponsor is willing to cover"
        UltraToolTipInfo1.ToolTipTitle = "Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsistentTypeValue, UltraToolTipInfo1)
        Me.txtConsistentTypeValue.Visible = False
        '
        'txtConsistentTypePercentage
        '
        Me.txtConsistentTypePercentage.FormatString = ""
        Me.txtConsistentTypePercentage.Location = New System.Drawing.Point(337, 133)
        Me.txtConsistentTypePercentage.MaskInput = "nnn%"
        Me.txtConsistentTypePercentage.MaxValue = 100
        Me.txtConsistentTypePercentage.MinValue = 0
        Me.txtConsistentTypePercentage.Name = "txtConsistentTypePercentage"
        Me.txtConsistentTypePercentage.Size = New System.Drawing.Size(69, 21)
        Me.txtConsistentTypePercentage.TabIndex = 0
        Me.txtConsistentTypePercentage.TabStop = False
        UltraToolTipInfo2.ToolTipTextFormatted = "Enter the Percentage the sponsor is willing to cover"
        UltraToolTipInfo2.ToolTipTitle = "Percentage "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsistentTypePercentage, UltraToolTipInfo2)
        Me.txtConsistentTypePercentage.Visible = False
        '
        'rdoPercentage
        '
        Me.rdoPercentage.Location = New System.Drawing.Point(237, 130)
        Me.rdoPercentage.Name = "rdoPercentage"
        Me.rdoPercentage.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPercentage.TabIndex = 20
        Me.rdoPercentage.TabStop = True
        Me.rdoPercentage.Text = "Percentage"
        UltraToolTipInfo4.ToolTipTextFormatted = "Select this option if the sponsor wishs <br/>to pay a percentage of the fees."
        UltraToolTipInfo4.ToolTipTitle = "Percentage "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPercentage, UltraToolTipInfo4)
        '
        'rdoValue
        '
        Me.rdoValue.Checked = True
        Me.rdoValue.Location = New System.Drawing.Point(237, 100)
        Me.rdoValue.Name = "rdoValue"
        Me.rdoValue.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoValue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoValue.TabIndex = 15
        Me.rdoValue.TabStop = True
        Me.rdoValue.Text = "Value"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select this option if the sponsor <br/> wishs to provide a fixed <br/>monetary valu" & _
    "e towards any fees"
        UltraToolTipInfo3.ToolTipTitle = "Value "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoValue, UltraToolTipInfo3)
        '
        'lblDebtor
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblDebtor.Appearance = Appearance3
        Me.lblDebtor.Location = New System.Drawing.Point(131, 69)
        Me.lblDebtor.Name = "lblDebtor"
        Me.lblDebtor.Size = New System.Drawing.Size(100, 23)
        Me.lblDebtor.TabIndex = 0
        Me.lblDebtor.Text = "Debtor:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Choose the sponsoring debtor"
        UltraToolTipInfo6.ToolTipTitle = "Debtor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDebtor, UltraToolTipInfo6)
        '
        'txtSponsorDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSponsorDsc, Tortenix.CoreV4.EnableType.Auto)
        Me.txtSponsorDsc.Location = New System.Drawing.Point(237, 38)
        Me.txtSponsorDsc.MaxLength = 50
        Me.txtSponsorDsc.Name = "txtSponsorDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSponsorDsc, 2)
        Me.txtSponsorDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtSponsorDsc.TabIndex = 5
        UltraToolTipInfo8.ToolTipTextFormatted = "Type the name of the sponsor"
        UltraToolTipInfo8.ToolTipTitle = "Sponsor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSponsorDsc, UltraToolTipInfo8)
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(131, 42)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Sponsor:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Type the name of the sponsor"
        UltraToolTipInfo7.ToolTipTitle = "Sponsor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo7)
        '
        'txtDebtorName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDebtorName, Tortenix.CoreV4.EnableType.Auto)
        Me.txtDebtorName.Location = New System.Drawing.Point(237, 65)
        Me.txtDebtorName.MaxLength = 50
        Me.txtDebtorName.Name = "txtDebtorName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDebtorName, 2)
        Me.txtDebtorName.ReadOnly = True
        Me.txtDebtorName.Size = New System.Drawing.Size(201, 21)
        Me.txtDebtorName.TabIndex = 10
        UltraToolTipInfo5.ToolTipTextFormatted = "Choose the sponsoring debtor"
        UltraToolTipInfo5.ToolTipTitle = "Debtor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDebtorName, UltraToolTipInfo5)
        '
        'btnDebtor
        '
        Me.btnDebtor.Location = New System.Drawing.Point(444, 64)
        Me.btnDebtor.Name = "btnDebtor"
        Me.btnDebtor.Size = New System.Drawing.Size(23, 23)
        Me.btnDebtor.TabIndex = 0
        Me.btnDebtor.TabStop = False
        Me.btnDebtor.Text = "..."
        '
        'frmSponsor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 379)
        Me.Name = "frmSponsor"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Sponsors"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsistentTypeValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsistentTypePercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSponsorDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDebtorName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtConsistentTypeValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents txtConsistentTypePercentage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents rdoPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents rdoValue As System.Windows.Forms.RadioButton
    Friend WithEvents lblDebtor As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSponsorDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDebtorName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnDebtor As Infragistics.Win.Misc.UltraButton
End Class
