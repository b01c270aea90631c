<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintDuplicateAddresses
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce report listing Pupil's Addresses", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce report listing Payer's Addresses", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkSamePostCode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSameAddress = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoPupils = New System.Windows.Forms.RadioButton()
        Me.rdoPayers = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSamePostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSameAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoPayers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoPupils)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSamePostCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSameAddress)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(604, 174)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkSamePostCode
        '
        Me.chkSamePostCode.BackColor = System.Drawing.Color.Transparent
        Me.chkSamePostCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSamePostCode.Checked = True
        Me.chkSamePostCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSamePostCode.Location = New System.Drawing.Point(37, 95)
        Me.chkSamePostCode.Name = "chkSamePostCode"
        Me.chkSamePostCode.Size = New System.Drawing.Size(234, 15)
        Me.chkSamePostCode.TabIndex = 53
        Me.chkSamePostCode.Text = "Check for same post code"
        UltraToolTipInfo1.ToolTipTextFormatted = "List addresses with the same name and post code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSamePostCode, UltraToolTipInfo1)
        '
        'chkSameAddress
        '
        Me.chkSameAddress.BackColor = System.Drawing.Color.Transparent
        Me.chkSameAddress.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSameAddress.Checked = True
        Me.chkSameAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSameAddress.Location = New System.Drawing.Point(37, 118)
        Me.chkSameAddress.Name = "chkSameAddress"
        Me.chkSameAddress.Size = New System.Drawing.Size(352, 15)
        Me.chkSameAddress.TabIndex = 52
        Me.chkSameAddress.Text = "List addresses with the same name and similar address"
        UltraToolTipInfo2.ToolTipTextFormatted = "List addresses with the same name and simular address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSameAddress, UltraToolTipInfo2)
        '
        'rdoPupils
        '
        Me.rdoPupils.BackColor = System.Drawing.Color.Transparent
        Me.rdoPupils.Checked = True
        Me.rdoPupils.Location = New System.Drawing.Point(37, 18)
        Me.rdoPupils.Name = "rdoPupils"
        Me.rdoPupils.Size = New System.Drawing.Size(201, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPupils, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPupils.TabIndex = 54
        Me.rdoPupils.TabStop = True
        Me.rdoPupils.Text = "List Pupil Addresses"
        UltraToolTipInfo3.ToolTipText = "Produce report listing Pupil's Addresses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPupils, UltraToolTipInfo3)
        Me.rdoPupils.UseVisualStyleBackColor = False
        '
        'rdoPayers
        '
        Me.rdoPayers.BackColor = System.Drawing.Color.Transparent
        Me.rdoPayers.Location = New System.Drawing.Point(37, 48)
        Me.rdoPayers.Name = "rdoPayers"
        Me.rdoPayers.Size = New System.Drawing.Size(201, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPayers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPayers.TabIndex = 55
        Me.rdoPayers.Text = "List Payer Addresses"
        UltraToolTipInfo4.ToolTipText = "Produce report listing Payer's Addresses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPayers, UltraToolTipInfo4)
        Me.rdoPayers.UseVisualStyleBackColor = False
        '
        'frmPrintDuplicateAddresses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(604, 363)
        Me.Name = "frmPrintDuplicateAddresses"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Duplicate Addresses "
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSamePostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSameAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSamePostCode As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSameAddress As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoPayers As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPupils As System.Windows.Forms.RadioButton
End Class
