<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCredentials
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtProxyServer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPortNo = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtUsername = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPassword1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnLookup = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtIPPassword1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtIPPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtIPServer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtIPPhoneNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.txtProxyServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIPPassword1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIPPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIPServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIPPhoneNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtProxyServer
        '
        Me.txtProxyServer.Location = New System.Drawing.Point(112, 43)
        Me.txtProxyServer.Name = "txtProxyServer"
        Me.txtProxyServer.Size = New System.Drawing.Size(176, 21)
        Me.txtProxyServer.TabIndex = 12
        '
        'txtPortNo
        '
        Me.txtPortNo.Location = New System.Drawing.Point(112, 71)
        Me.txtPortNo.MaskInput = "nnnnnn"
        Me.txtPortNo.MinValue = 0
        Me.txtPortNo.Name = "txtPortNo"
        Me.txtPortNo.Size = New System.Drawing.Size(59, 21)
        Me.txtPortNo.TabIndex = 13
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(112, 99)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(176, 21)
        Me.txtUsername.TabIndex = 14
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(112, 127)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(176, 21)
        Me.txtPassword.TabIndex = 15
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(112, 154)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(176, 21)
        Me.txtPassword1.TabIndex = 16
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(7, 43)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel1.TabIndex = 17
        Me.UltraLabel1.Text = "Proxy Server:"
        '
        'UltraLabel2
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Location = New System.Drawing.Point(7, 70)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel2.TabIndex = 18
        Me.UltraLabel2.Text = "Port No:"
        '
        'UltraLabel3
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.Location = New System.Drawing.Point(7, 97)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel3.TabIndex = 19
        Me.UltraLabel3.Text = "Username:"
        '
        'UltraLabel4
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance4
        Me.UltraLabel4.Location = New System.Drawing.Point(6, 127)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel4.TabIndex = 20
        Me.UltraLabel4.Text = "Password:"
        '
        'UltraLabel5
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance5
        Me.UltraLabel5.Location = New System.Drawing.Point(6, 154)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel5.TabIndex = 21
        Me.UltraLabel5.Text = "Confirm Password:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(270, 223)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 22
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(351, 223)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        '
        'btnLookup
        '
        Me.btnLookup.Location = New System.Drawing.Point(289, 42)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(29, 23)
        Me.btnLookup.TabIndex = 24
        Me.btnLookup.Text = "...."
        '
        'UltraLabel7
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance6
        Me.UltraLabel7.Location = New System.Drawing.Point(351, 154)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel7.TabIndex = 35
        Me.UltraLabel7.Text = "Confirm Password:"
        Me.UltraLabel7.Visible = False
        '
        'UltraLabel8
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance7
        Me.UltraLabel8.Location = New System.Drawing.Point(351, 127)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel8.TabIndex = 34
        Me.UltraLabel8.Text = "Password:"
        Me.UltraLabel8.Visible = False
        '
        'UltraLabel9
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance8
        Me.UltraLabel9.Location = New System.Drawing.Point(352, 97)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel9.TabIndex = 33
        Me.UltraLabel9.Text = "Server Address:"
        Me.UltraLabel9.Visible = False
        '
        'UltraLabel10
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance9
        Me.UltraLabel10.Location = New System.Drawing.Point(352, 72)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel10.TabIndex = 32
        Me.UltraLabel10.Text = "Phone Number:"
        Me.UltraLabel10.Visible = False
        '
        'txtIPPassword1
        '
        Me.txtIPPassword1.Location = New System.Drawing.Point(457, 154)
        Me.txtIPPassword1.Name = "txtIPPassword1"
        Me.txtIPPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtIPPassword1.Size = New System.Drawing.Size(176, 21)
        Me.txtIPPassword1.TabIndex = 31
        Me.txtIPPassword1.Visible = False
        '
        'txtIPPassword
        '
        Me.txtIPPassword.Location = New System.Drawing.Point(457, 127)
        Me.txtIPPassword.Name = "txtIPPassword"
        Me.txtIPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtIPPassword.Size = New System.Drawing.Size(176, 21)
        Me.txtIPPassword.TabIndex = 30
        Me.txtIPPassword.Visible = False
        '
        'txtIPServer
        '
        Me.txtIPServer.Location = New System.Drawing.Point(457, 99)
        Me.txtIPServer.Name = "txtIPServer"
        Me.txtIPServer.Size = New System.Drawing.Size(176, 21)
        Me.txtIPServer.TabIndex = 29
        Me.txtIPServer.Visible = False
        '
        'txtIPPhoneNo
        '
        Me.txtIPPhoneNo.Location = New System.Drawing.Point(457, 72)
        Me.txtIPPhoneNo.Name = "txtIPPhoneNo"
        Me.txtIPPhoneNo.Size = New System.Drawing.Size(176, 21)
        Me.txtIPPhoneNo.TabIndex = 28
        Me.txtIPPhoneNo.Visible = False
        '
        'UltraLabel11
        '
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance10
        Me.UltraLabel11.Location = New System.Drawing.Point(457, 44)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(134, 21)
        Me.UltraLabel11.TabIndex = 36
        Me.UltraLabel11.Text = "IP Phone Connection"
        Me.UltraLabel11.Visible = False
        '
        'UltraLabel6
        '
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance11
        Me.UltraLabel6.Location = New System.Drawing.Point(112, 190)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(521, 21)
        Me.UltraLabel6.TabIndex = 37
        Me.UltraLabel6.Text = "Press OK to continue with these settings or Cancel to Quit Ensemble"
        '
        'frmCredentials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 258)
        Me.Controls.Add(Me.UltraLabel6)
        Me.Controls.Add(Me.UltraLabel11)
        Me.Controls.Add(Me.UltraLabel7)
        Me.Controls.Add(Me.UltraLabel8)
        Me.Controls.Add(Me.UltraLabel9)
        Me.Controls.Add(Me.UltraLabel10)
        Me.Controls.Add(Me.txtIPPassword1)
        Me.Controls.Add(Me.txtIPPassword)
        Me.Controls.Add(Me.txtIPServer)
        Me.Controls.Add(Me.txtIPPhoneNo)
        Me.Controls.Add(Me.btnLookup)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.txtPassword1)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.txtPortNo)
        Me.Controls.Add(Me.txtProxyServer)
        Me.Name = "frmCredentials"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Proxy Server Settings"
        CType(Me.txtProxyServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIPPassword1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIPPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIPServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIPPhoneNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtProxyServer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPortNo As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtUsername As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPassword1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLookup As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtIPPassword1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtIPPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtIPServer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtIPPhoneNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
End Class
