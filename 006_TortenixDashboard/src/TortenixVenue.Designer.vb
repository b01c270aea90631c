<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixVenue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkIncludeVenue = New System.Windows.Forms.CheckBox()
        Me.rdoSchool = New System.Windows.Forms.RadioButton()
        Me.rdoCentre = New System.Windows.Forms.RadioButton()
        Me.rdoGroup = New System.Windows.Forms.RadioButton()
        Me.lblVenue = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxVenue = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblRoom = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxRoom = New Infragistics.Win.UltraWinGrid.UltraCombo()
        CType(Me.cbxVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkIncludeVenue
        '
        Me.chkIncludeVenue.Location = New System.Drawing.Point(6, 3)
        Me.chkIncludeVenue.Name = "chkIncludeVenue"
        Me.chkIncludeVenue.Size = New System.Drawing.Size(200, 20)
        Me.chkIncludeVenue.TabIndex = 0
        Me.chkIncludeVenue.Text = "Include a venue"
        Me.chkIncludeVenue.Visible = False
        '
        'rdoSchool
        '
        Me.rdoSchool.Checked = True
        Me.rdoSchool.Location = New System.Drawing.Point(6, 26)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.Size = New System.Drawing.Size(80, 20)
        Me.rdoSchool.TabIndex = 1
        Me.rdoSchool.TabStop = True
        Me.rdoSchool.Text = "School"
        '
        'rdoCentre
        '
        Me.rdoCentre.Location = New System.Drawing.Point(92, 26)
        Me.rdoCentre.Name = "rdoCentre"
        Me.rdoCentre.Size = New System.Drawing.Size(80, 20)
        Me.rdoCentre.TabIndex = 2
        Me.rdoCentre.Text = "Centre"
        '
        'rdoGroup
        '
        Me.rdoGroup.Location = New System.Drawing.Point(178, 26)
        Me.rdoGroup.Name = "rdoGroup"
        Me.rdoGroup.Size = New System.Drawing.Size(80, 20)
        Me.rdoGroup.TabIndex = 3
        Me.rdoGroup.Text = "Group"
        Me.rdoGroup.Visible = False
        '
        'lblVenue
        '
        Me.lblVenue.Location = New System.Drawing.Point(6, 55)
        Me.lblVenue.Name = "lblVenue"
        Me.lblVenue.Size = New System.Drawing.Size(60, 20)
        Me.lblVenue.TabIndex = 4
        Me.lblVenue.Text = "Venue:"
        '
        'cbxVenue
        '
        Me.cbxVenue.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxVenue.LimitToList = True
        Me.cbxVenue.Location = New System.Drawing.Point(72, 52)
        Me.cbxVenue.Name = "cbxVenue"
        Me.cbxVenue.Size = New System.Drawing.Size(260, 22)
        Me.cbxVenue.TabIndex = 5
        '
        'lblRoom
        '
        Me.lblRoom.Location = New System.Drawing.Point(6, 83)
        Me.lblRoom.Name = "lblRoom"
        Me.lblRoom.Size = New System.Drawing.Size(60, 20)
        Me.lblRoom.TabIndex = 6
        Me.lblRoom.Text = "Room:"
        Me.lblRoom.Visible = False
        '
        'cbxRoom
        '
        Me.cbxRoom.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxRoom.Location = New System.Drawing.Point(72, 80)
        Me.cbxRoom.Name = "cbxRoom"
        Me.cbxRoom.Size = New System.Drawing.Size(260, 22)
        Me.cbxRoom.TabIndex = 7
        Me.cbxRoom.Visible = False
        '
        'TortenixVenue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxRoom)
        Me.Controls.Add(Me.lblRoom)
        Me.Controls.Add(Me.cbxVenue)
        Me.Controls.Add(Me.lblVenue)
        Me.Controls.Add(Me.rdoGroup)
        Me.Controls.Add(Me.rdoCentre)
        Me.Controls.Add(Me.rdoSchool)
        Me.Controls.Add(Me.chkIncludeVenue)
        Me.Name = "TortenixVenue"
        Me.Size = New System.Drawing.Size(355, 110)
        CType(Me.cbxVenue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkIncludeVenue As System.Windows.Forms.CheckBox
    Friend WithEvents rdoSchool As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCentre As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGroup As System.Windows.Forms.RadioButton
    Friend WithEvents lblVenue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxVenue As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblRoom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxRoom As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
