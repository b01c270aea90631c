<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchoolContact
    Inherits Tortenix.Dashboard.frmSingleBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the phone number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the email address", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the name", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtPhone = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPosition = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TortenixName1 = New Tortenix.CoreV4.TortenixName()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPhoneNumber = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPosition)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPhone)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPhoneNumber)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixName1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(599, 178)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(109, 91)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(224, 21)
        Me.txtPhone.TabIndex = 5
        UltraToolTipInfo1.ToolTipText = "Enter the phone number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPhone, UltraToolTipInfo1)
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(109, 63)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(224, 21)
        Me.txtEmail.TabIndex = 3
        UltraToolTipInfo2.ToolTipText = "Enter the email address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo2)
        '
        'txtPosition
        '
        Me.txtPosition.Location = New System.Drawing.Point(109, 120)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(224, 21)
        Me.txtPosition.TabIndex = 7
        UltraToolTipInfo3.ToolTipText = "Enter the position"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPosition, UltraToolTipInfo3)
        '
        'TortenixName1
        '
        Me.TortenixName1.AllowSwitch = False
        Me.TortenixName1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixName1.FirstName = Nothing
        Me.TortenixName1.LastName = Nothing
        Me.TortenixName1.Location = New System.Drawing.Point(109, 35)
        Me.TortenixName1.MiddleName = Nothing
        Me.TortenixName1.Name = "TortenixName1"
        Me.TortenixName1.PupilDOBRequiredForExternalLookup = False
        Me.TortenixName1.Size = New System.Drawing.Size(250, 22)
        Me.TortenixName1.TabIndex = 0
        Me.TortenixName1.Title = Nothing
        UltraToolTipInfo4.ToolTipText = "Enter the name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixName1, UltraToolTipInfo4)
        Me.TortenixName1.UseExternalLookup = False
        Me.TortenixName1.UseTitle = True
        '
        'lblName
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance1
        Me.lblName.Location = New System.Drawing.Point(59, 34)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(44, 23)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name:"
        '
        'lblEmail
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblEmail.Appearance = Appearance2
        Me.lblEmail.Location = New System.Drawing.Point(6, 67)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(97, 23)
        Me.lblEmail.TabIndex = 2
        Me.lblEmail.Text = "Email Address:"
        '
        'lblPhoneNumber
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblPhoneNumber.Appearance = Appearance3
        Me.lblPhoneNumber.Location = New System.Drawing.Point(16, 95)
        Me.lblPhoneNumber.Name = "lblPhoneNumber"
        Me.lblPhoneNumber.Size = New System.Drawing.Size(87, 23)
        Me.lblPhoneNumber.TabIndex = 4
        Me.lblPhoneNumber.Text = "Phone Number:"
        '
        'UltraLabel1
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance4
        Me.UltraLabel1.Location = New System.Drawing.Point(49, 124)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(54, 23)
        Me.UltraLabel1.TabIndex = 6
        Me.UltraLabel1.Text = "Position:"
        '
        'frmSchoolContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(599, 367)
        Me.Name = "frmSchoolContact"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "School Contact"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblPhoneNumber As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixName1 As Tortenix.CoreV4.TortenixName
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPosition As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPhone As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
