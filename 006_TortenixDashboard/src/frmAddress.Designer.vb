<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddress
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
    Friend WithEvents Label5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxAddressLine1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btmCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btmOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTown As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAddressLine2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtCountry As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPostCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCounty As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPostCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCountry As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddress))
        Me.lblPostCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCountry = New Infragistics.Win.Misc.UltraLabel()
        Me.Label5 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTown = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxAddressLine2 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxAddressLine1 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btmCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btmOK = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCountry = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPostCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCounty = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAddressLine2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAddressLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCounty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPostCode
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.lblPostCode.Appearance = Appearance11
        Me.lblPostCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPostCode.Location = New System.Drawing.Point(16, 168)
        Me.lblPostCode.Name = "lblPostCode"
        Me.lblPostCode.Size = New System.Drawing.Size(80, 24)
        Me.lblPostCode.TabIndex = 28
        Me.lblPostCode.Text = "Post Code:"
        '
        'lblCountry
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblCountry.Appearance = Appearance12
        Me.lblCountry.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCountry.Location = New System.Drawing.Point(16, 144)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(80, 24)
        Me.lblCountry.TabIndex = 27
        Me.lblCountry.Text = "Country:"
        '
        'Label5
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.Label5.Appearance = Appearance16
        Me.Label5.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(16, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 24)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "County:"
        '
        'Label4
        '
        Appearance17.TextHAlignAsString = "Right"
        Me.Label4.Appearance = Appearance17
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(16, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Town/City:"
        '
        'cbxTown
        '
        Me.cbxTown.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbxTown.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cbxTown.Location = New System.Drawing.Point(104, 96)
        Me.cbxTown.Name = "cbxTown"
        Me.cbxTown.Size = New System.Drawing.Size(192, 22)
        Me.cbxTown.TabIndex = 3
        '
        'Label3
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.Label3.Appearance = Appearance13
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Address Line 2:"
        '
        'cbxAddressLine2
        '
        Me.cbxAddressLine2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbxAddressLine2.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cbxAddressLine2.Location = New System.Drawing.Point(104, 72)
        Me.cbxAddressLine2.Name = "cbxAddressLine2"
        Me.cbxAddressLine2.Size = New System.Drawing.Size(192, 22)
        Me.cbxAddressLine2.TabIndex = 2
        '
        'Label2
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.Label2.Appearance = Appearance14
        Me.Label2.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 24)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Address Line 1:"
        '
        'cbxAddressLine1
        '
        Me.cbxAddressLine1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbxAddressLine1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cbxAddressLine1.Location = New System.Drawing.Point(104, 48)
        Me.cbxAddressLine1.Name = "cbxAddressLine1"
        Me.cbxAddressLine1.Size = New System.Drawing.Size(192, 22)
        Me.cbxAddressLine1.TabIndex = 1
        '
        'btmCancel
        '
        Me.btmCancel.Location = New System.Drawing.Point(312, 88)
        Me.btmCancel.Name = "btmCancel"
        Me.btmCancel.Size = New System.Drawing.Size(80, 24)
        Me.btmCancel.TabIndex = 7
        Me.btmCancel.Text = "Cancel"
        '
        'btmOK
        '
        Me.btmOK.Location = New System.Drawing.Point(312, 48)
        Me.btmOK.Name = "btmOK"
        Me.btmOK.Size = New System.Drawing.Size(80, 24)
        Me.btmOK.TabIndex = 0
        Me.btmOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(54, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(219, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Address Validation"
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(104, 144)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(176, 21)
        Me.txtCountry.TabIndex = 5
        '
        'txtPostCode
        '
        Me.txtPostCode.Location = New System.Drawing.Point(104, 168)
        Me.txtPostCode.Name = "txtPostCode"
        Me.txtPostCode.Size = New System.Drawing.Size(64, 21)
        Me.txtPostCode.TabIndex = 6
        '
        'txtCounty
        '
        Me.txtCounty.Location = New System.Drawing.Point(104, 120)
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.Size = New System.Drawing.Size(176, 21)
        Me.txtCounty.TabIndex = 4
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(8, 6)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(47, 30)
        Me.UltraPictureBox1.TabIndex = 29
        '
        'frmAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(410, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.txtCounty)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPostCode)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.lblPostCode)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbxTown)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbxAddressLine2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbxAddressLine1)
        Me.Controls.Add(Me.btmCancel)
        Me.Controls.Add(Me.btmOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAddress"
        Me.ShowInTaskbar = False
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Address"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAddressLine2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAddressLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCounty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
