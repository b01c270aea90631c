<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuthentication
    Inherits Tortenix.CoreV4.frmBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuthentication))
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnUpdateKey = New Infragistics.Win.Misc.UltraButton()
        Me.lblKeyMsg = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBusinessName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNewKey = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBusinessName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCustomerNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblKey = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraLabel6
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance1
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(512, 30)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(125, 32)
        Me.UltraLabel6.TabIndex = 61
        Me.UltraLabel6.Text = "Product Key"
        '
        'btnUpdateKey
        '
        Appearance2.Image = My.Resources.Resources.RegisterKey16
        Me.btnUpdateKey.Appearance = Appearance2
        Me.btnUpdateKey.Location = New System.Drawing.Point(535, 215)
        Me.btnUpdateKey.Name = "btnUpdateKey"
        Me.btnUpdateKey.Size = New System.Drawing.Size(92, 23)
        Me.btnUpdateKey.TabIndex = 60
        Me.btnUpdateKey.Text = "Update Key"
        '
        'lblKeyMsg
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.Color.Red
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblKeyMsg.Appearance = Appearance5
        Me.lblKeyMsg.Location = New System.Drawing.Point(258, 63)
        Me.lblKeyMsg.Name = "lblKeyMsg"
        Me.lblKeyMsg.Size = New System.Drawing.Size(184, 18)
        Me.lblKeyMsg.TabIndex = 59
        '
        'txtBusinessName
        '
        Me.txtBusinessName.Location = New System.Drawing.Point(448, 147)
        Me.txtBusinessName.Name = "txtBusinessName"
        Me.txtBusinessName.Size = New System.Drawing.Size(284, 21)
        Me.txtBusinessName.TabIndex = 58
        '
        'UltraLabel8
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance6
        Me.UltraLabel8.Location = New System.Drawing.Point(448, 125)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(266, 26)
        Me.UltraLabel8.TabIndex = 57
        Me.UltraLabel8.Text = "Enter the Business Name Associated with the Key"
        '
        'UltraLabel7
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance7
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(73, 30)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(125, 32)
        Me.UltraLabel7.TabIndex = 54
        Me.UltraLabel7.Text = "Current Details"
        '
        'txtNewKey
        '
        Me.txtNewKey.Location = New System.Drawing.Point(448, 98)
        Me.txtNewKey.Name = "txtNewKey"
        Me.txtNewKey.Size = New System.Drawing.Size(209, 21)
        Me.txtNewKey.TabIndex = 53
        '
        'UltraLabel14
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance8
        Me.UltraLabel14.Location = New System.Drawing.Point(448, 58)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(266, 42)
        Me.UltraLabel14.TabIndex = 52
        Me.UltraLabel14.Text = "Enter your New Key as 9999-9999-9999-9999-999 and click on the update key button." &
    ""
        '
        'lblStatus
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblStatus.Appearance = Appearance9
        Me.lblStatus.Location = New System.Drawing.Point(122, 123)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(246, 23)
        Me.lblStatus.TabIndex = 51
        Me.lblStatus.Text = "Trial"
        '
        'UltraLabel12
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance10
        Me.UltraLabel12.Location = New System.Drawing.Point(16, 123)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel12.TabIndex = 50
        Me.UltraLabel12.Text = "Status:"
        '
        'lblBusinessName
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblBusinessName.Appearance = Appearance11
        Me.lblBusinessName.Location = New System.Drawing.Point(122, 104)
        Me.lblBusinessName.Name = "lblBusinessName"
        Me.lblBusinessName.Size = New System.Drawing.Size(246, 23)
        Me.lblBusinessName.TabIndex = 47
        Me.lblBusinessName.Text = "Business Name"
        '
        'lblCustomerNo
        '
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblCustomerNo.Appearance = Appearance12
        Me.lblCustomerNo.Location = New System.Drawing.Point(122, 84)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.Size = New System.Drawing.Size(169, 23)
        Me.lblCustomerNo.TabIndex = 46
        Me.lblCustomerNo.Text = "0"
        '
        'lblKey
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblKey.Appearance = Appearance13
        Me.lblKey.Location = New System.Drawing.Point(122, 61)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(154, 23)
        Me.lblKey.TabIndex = 45
        Me.lblKey.Text = "0000-0000-0000-00000"
        '
        'UltraLabel4
        '
        Appearance14.BackColor = System.Drawing.Color.Transparent
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance14
        Me.UltraLabel4.Location = New System.Drawing.Point(16, 104)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel4.TabIndex = 43
        Me.UltraLabel4.Text = "Business Name:"
        '
        'UltraLabel3
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.TextHAlignAsString = "Right"
        Appearance15.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance15
        Me.UltraLabel3.Location = New System.Drawing.Point(16, 84)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 42
        Me.UltraLabel3.Text = "Customer No:"
        '
        'UltraLabel2
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance16
        Me.UltraLabel2.Location = New System.Drawing.Point(49, 61)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(72, 23)
        Me.UltraLabel2.TabIndex = 41
        Me.UltraLabel2.Text = "Current Key:"
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(639, 215)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 62
        Me.btnQuit.Text = "Quit"
        '
        'frmAuthentication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 261)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.UltraLabel6)
        Me.Controls.Add(Me.btnUpdateKey)
        Me.Controls.Add(Me.lblKeyMsg)
        Me.Controls.Add(Me.txtBusinessName)
        Me.Controls.Add(Me.UltraLabel8)
        Me.Controls.Add(Me.UltraLabel7)
        Me.Controls.Add(Me.txtNewKey)
        Me.Controls.Add(Me.UltraLabel14)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.UltraLabel12)
        Me.Controls.Add(Me.lblBusinessName)
        Me.Controls.Add(Me.lblCustomerNo)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAuthentication"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Product Authentication"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnUpdateKey As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblKeyMsg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBusinessName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNewKey As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBusinessName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCustomerNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblKey As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
End Class
