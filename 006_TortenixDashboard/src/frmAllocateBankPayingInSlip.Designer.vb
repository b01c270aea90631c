<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllocateBankPayingInSlip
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkCash As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCheque As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOther As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbPaymentType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BorderLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to bank all cash receipts", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to bank all cheque receipts", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to bank all other receipts", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payment Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Paying-in Slip number that will be used to reference all the selected reciep" & _
                "ts that are yet to be banked", Infragistics.Win.ToolTipImage.Default, "Paying-in Slip No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Paying-in Slip Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "To Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "To Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Windows Login name of the specified user", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to produce a Paying-In Slip for a specified user", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to produce a Paying-In Slip for yourself", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to produce a Paying-In Slip for all users", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkCash = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCheque = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkOther = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbPaymentType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtPaySlipNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.BorderLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.txtuser = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.rdoSpecifiedUser = New System.Windows.Forms.RadioButton()
        Me.rdoCurrentUser = New System.Windows.Forms.RadioButton()
        Me.rdoAllUsers = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCash, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPaymentType.SuspendLayout()
        CType(Me.txtPaySlipNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtuser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtuser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSpecifiedUser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCurrentUser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoAllUsers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.BorderLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPaySlipNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbPaymentType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(540, 193)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 357)
        Me.StatusBar.Size = New System.Drawing.Size(540, 25)
        '
        'chkCash
        '
        Me.chkCash.BackColor = System.Drawing.Color.Transparent
        Me.chkCash.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCash.Location = New System.Drawing.Point(8, 16)
        Me.chkCash.Name = "chkCash"
        Me.chkCash.Size = New System.Drawing.Size(120, 20)
        Me.chkCash.TabIndex = 0
        Me.chkCash.Text = "Cash"
        UltraToolTipInfo1.ToolTipText = "Tick to bank all cash receipts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCash, UltraToolTipInfo1)
        '
        'chkCheque
        '
        Me.chkCheque.BackColor = System.Drawing.Color.Transparent
        Me.chkCheque.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCheque.Location = New System.Drawing.Point(8, 40)
        Me.chkCheque.Name = "chkCheque"
        Me.chkCheque.Size = New System.Drawing.Size(120, 20)
        Me.chkCheque.TabIndex = 1
        Me.chkCheque.Text = "Cheque"
        UltraToolTipInfo2.ToolTipText = "Tick to bank all cheque receipts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCheque, UltraToolTipInfo2)
        '
        'chkOther
        '
        Me.chkOther.BackColor = System.Drawing.Color.Transparent
        Me.chkOther.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkOther.Location = New System.Drawing.Point(8, 64)
        Me.chkOther.Name = "chkOther"
        Me.chkOther.Size = New System.Drawing.Size(120, 20)
        Me.chkOther.TabIndex = 2
        Me.chkOther.Text = "Other"
        UltraToolTipInfo3.ToolTipText = "Tick to bank all other receipts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkOther, UltraToolTipInfo3)
        '
        'gbPaymentType
        '
        Me.gbPaymentType.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbPaymentType.Controls.Add(Me.chkCash)
        Me.gbPaymentType.Controls.Add(Me.chkCheque)
        Me.gbPaymentType.Controls.Add(Me.chkOther)
        Me.gbPaymentType.Location = New System.Drawing.Point(131, 85)
        Me.gbPaymentType.Name = "gbPaymentType"
        Me.gbPaymentType.Size = New System.Drawing.Size(128, 96)
        Me.gbPaymentType.TabIndex = 3
        Me.gbPaymentType.Text = "Payment Type"
        UltraToolTipInfo4.ToolTipTextFormatted = "Tick the payment types <br/>that you want to allocate<br/>to the paying-in slip."
        UltraToolTipInfo4.ToolTipTitle = "Payment Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbPaymentType, UltraToolTipInfo4)
        '
        'txtPaySlipNo
        '
        Me.txtPaySlipNo.Location = New System.Drawing.Point(131, 15)
        Me.txtPaySlipNo.MaxLength = 8
        Me.txtPaySlipNo.Name = "txtPaySlipNo"
        Me.txtPaySlipNo.Size = New System.Drawing.Size(128, 21)
        Me.txtPaySlipNo.TabIndex = 0
        UltraToolTipInfo5.ToolTipText = "Enter the Paying-in Slip number that will be used to reference all the selected r" & _
            "eciepts that are yet to be banked"
        UltraToolTipInfo5.ToolTipTitle = "Paying-in Slip No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaySlipNo, UltraToolTipInfo5)
        '
        'BorderLabel1
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.BorderLabel1.Appearance = Appearance19
        Me.BorderLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel1.Location = New System.Drawing.Point(8, 19)
        Me.BorderLabel1.Name = "BorderLabel1"
        Me.BorderLabel1.Size = New System.Drawing.Size(103, 24)
        Me.BorderLabel1.TabIndex = 5
        Me.BorderLabel1.Text = "Paying-in Slip No:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Type the number on the&edsp;<br/>paying-in slip."
        UltraToolTipInfo6.ToolTipTitle = "Paying-in Slip Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BorderLabel1, UltraToolTipInfo6)
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(131, 48)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(128, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.dtpToDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.dtpToDate.TabIndex = 1
        UltraToolTipInfo7.ToolTipTextFormatted = "Allocate this paying-in<br/>slip number to everything<br/>up to your chosen date.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo7)
        '
        'lblToDate
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance20
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(39, 52)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(72, 24)
        Me.lblToDate.TabIndex = 7
        Me.lblToDate.Text = "To Date:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Allocate this paying-in<br/>slip number to everything<br/>up to your chosen date.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblToDate, UltraToolTipInfo8)
        '
        'txtuser
        '
        Me.txtuser.Location = New System.Drawing.Point(378, 59)
        Me.txtuser.MaxLength = 30
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(132, 21)
        Me.txtuser.TabIndex = 38
        UltraToolTipInfo12.ToolTipText = "Enter the Windows Login name of the specified user"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtuser, UltraToolTipInfo12)
        '
        'rdoSpecifiedUser
        '
        Me.rdoSpecifiedUser.AutoSize = True
        Me.rdoSpecifiedUser.Location = New System.Drawing.Point(278, 63)
        Me.rdoSpecifiedUser.Name = "rdoSpecifiedUser"
        Me.rdoSpecifiedUser.Size = New System.Drawing.Size(94, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSpecifiedUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSpecifiedUser.TabIndex = 37
        Me.rdoSpecifiedUser.Text = "Specified User"
        UltraToolTipInfo9.ToolTipText = "Select to produce a Paying-In Slip for a specified user"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSpecifiedUser, UltraToolTipInfo9)
        Me.rdoSpecifiedUser.UseVisualStyleBackColor = True
        '
        'rdoCurrentUser
        '
        Me.rdoCurrentUser.AutoSize = True
        Me.rdoCurrentUser.Location = New System.Drawing.Point(278, 40)
        Me.rdoCurrentUser.Name = "rdoCurrentUser"
        Me.rdoCurrentUser.Size = New System.Drawing.Size(84, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCurrentUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCurrentUser.TabIndex = 36
        Me.rdoCurrentUser.Text = "Current User"
        UltraToolTipInfo10.ToolTipText = "Select to produce a Paying-In Slip for yourself"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCurrentUser, UltraToolTipInfo10)
        Me.rdoCurrentUser.UseVisualStyleBackColor = True
        '
        'rdoAllUsers
        '
        Me.rdoAllUsers.AutoSize = True
        Me.rdoAllUsers.Checked = True
        Me.rdoAllUsers.Location = New System.Drawing.Point(278, 17)
        Me.rdoAllUsers.Name = "rdoAllUsers"
        Me.rdoAllUsers.Size = New System.Drawing.Size(66, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAllUsers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAllUsers.TabIndex = 35
        Me.rdoAllUsers.TabStop = True
        Me.rdoAllUsers.Text = "All Users"
        UltraToolTipInfo11.ToolTipText = "Select to produce a Paying-In Slip for all users"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAllUsers, UltraToolTipInfo11)
        Me.rdoAllUsers.UseVisualStyleBackColor = True
        '
        'frmAllocateBankPayingInSlip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(540, 382)
        Me.Name = "frmAllocateBankPayingInSlip"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Allocate Bank Paying In Slip"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCash, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPaymentType.ResumeLayout(False)
        CType(Me.txtPaySlipNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtuser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtPaySlipNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtuser As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoSpecifiedUser As RadioButton
    Friend WithEvents rdoCurrentUser As RadioButton
    Friend WithEvents rdoAllUsers As RadioButton
End Class
