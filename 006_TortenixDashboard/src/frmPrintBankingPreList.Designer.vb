<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintBankingPreList
    Inherits Tortenix.Dashboard.frmPrintBase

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

    Friend WithEvents chkCash As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCheque As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOther As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a Cash payer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a Cheque Payer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("To for a payer using another form of payment", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter date which includes all receipts up to this date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Receipts entered by all users", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Receipts entered by current user", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Receipts entered by specific user", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of the specific user", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkCash = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCheque = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkOther = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoAllUsers = New System.Windows.Forms.RadioButton()
        Me.rdoCurrentUser = New System.Windows.Forms.RadioButton()
        Me.rdoSpecifiedUser = New System.Windows.Forms.RadioButton()
        Me.txtuser = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCash, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtuser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtuser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSpecifiedUser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCurrentUser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoAllUsers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCash)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCheque)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkOther)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(506, 141)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkCash
        '
        Me.chkCash.BackColor = System.Drawing.Color.Transparent
        Me.chkCash.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCash.Location = New System.Drawing.Point(56, 6)
        Me.chkCash.Name = "chkCash"
        Me.chkCash.Size = New System.Drawing.Size(104, 25)
        Me.chkCash.TabIndex = 25
        Me.chkCash.Text = "Cash"
        UltraToolTipInfo1.ToolTipText = "Tick for a Cash payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCash, UltraToolTipInfo1)
        '
        'chkCheque
        '
        Me.chkCheque.BackColor = System.Drawing.Color.Transparent
        Me.chkCheque.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCheque.Checked = True
        Me.chkCheque.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheque.Location = New System.Drawing.Point(56, 37)
        Me.chkCheque.Name = "chkCheque"
        Me.chkCheque.Size = New System.Drawing.Size(104, 24)
        Me.chkCheque.TabIndex = 26
        Me.chkCheque.Text = "Cheque"
        UltraToolTipInfo2.ToolTipText = "Tick for a Cheque Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCheque, UltraToolTipInfo2)
        '
        'chkOther
        '
        Me.chkOther.BackColor = System.Drawing.Color.Transparent
        Me.chkOther.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkOther.Location = New System.Drawing.Point(56, 67)
        Me.chkOther.Name = "chkOther"
        Me.chkOther.Size = New System.Drawing.Size(104, 24)
        Me.chkOther.TabIndex = 27
        Me.chkOther.Text = "Other"
        UltraToolTipInfo5.ToolTipText = "To for a payer using another form of payment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkOther, UltraToolTipInfo5)
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(245, 39)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(87, 21)
        Me.dtpToDate.TabIndex = 28
        UltraToolTipInfo3.ToolTipText = "Enter date which includes all receipts up to this date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo3)
        '
        'lblToDate
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance1
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(166, 43)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(73, 24)
        Me.lblToDate.TabIndex = 29
        Me.lblToDate.Text = "To Date:"
        '
        'rdoAllUsers
        '
        Me.rdoAllUsers.AutoSize = True
        Me.rdoAllUsers.Checked = True
        Me.rdoAllUsers.Location = New System.Drawing.Point(245, 73)
        Me.rdoAllUsers.Name = "rdoAllUsers"
        Me.rdoAllUsers.Size = New System.Drawing.Size(66, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAllUsers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAllUsers.TabIndex = 30
        Me.rdoAllUsers.TabStop = True
        Me.rdoAllUsers.Text = "All Users"
        UltraToolTipInfo4.ToolTipText = "Receipts entered by all users"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAllUsers, UltraToolTipInfo4)
        Me.rdoAllUsers.UseVisualStyleBackColor = True
        '
        'rdoCurrentUser
        '
        Me.rdoCurrentUser.AutoSize = True
        Me.rdoCurrentUser.Location = New System.Drawing.Point(245, 96)
        Me.rdoCurrentUser.Name = "rdoCurrentUser"
        Me.rdoCurrentUser.Size = New System.Drawing.Size(84, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCurrentUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCurrentUser.TabIndex = 31
        Me.rdoCurrentUser.Text = "Current User"
        UltraToolTipInfo6.ToolTipText = "Receipts entered by current user"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCurrentUser, UltraToolTipInfo6)
        Me.rdoCurrentUser.UseVisualStyleBackColor = True
        '
        'rdoSpecifiedUser
        '
        Me.rdoSpecifiedUser.AutoSize = True
        Me.rdoSpecifiedUser.Location = New System.Drawing.Point(245, 119)
        Me.rdoSpecifiedUser.Name = "rdoSpecifiedUser"
        Me.rdoSpecifiedUser.Size = New System.Drawing.Size(94, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSpecifiedUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSpecifiedUser.TabIndex = 32
        Me.rdoSpecifiedUser.Text = "Specified User"
        UltraToolTipInfo7.ToolTipText = "Receipts entered by specific user"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSpecifiedUser, UltraToolTipInfo7)
        Me.rdoSpecifiedUser.UseVisualStyleBackColor = True
        '
        'txtuser
        '
        Me.txtuser.Location = New System.Drawing.Point(345, 115)
        Me.txtuser.MaxLength = 30
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(132, 21)
        Me.txtuser.TabIndex = 34
        UltraToolTipInfo8.ToolTipText = "Type the name of the specific user"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtuser, UltraToolTipInfo8)
        '
        'frmPrintBankingPreList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(506, 330)
        Me.Name = "frmPrintBankingPreList"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Banking Pre-List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCash, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtuser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdoSpecifiedUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCurrentUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAllUsers As System.Windows.Forms.RadioButton
    Friend WithEvents txtuser As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
