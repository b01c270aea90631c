<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetImage
    Inherits Tortenix.CoreV4.frmBase

#Region "Windows Form Designer generated code"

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pbxPhoto = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblMemberID = New Infragistics.Win.Misc.UltraLabel()
        Me.btnCapture = New Infragistics.Win.Misc.UltraButton()
        Me.btnStopCapture = New Infragistics.Win.Misc.UltraButton()
        Me.btnStart = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbxPhoto
        '
        Me.pbxPhoto.BackColor = System.Drawing.Color.Transparent
        Me.pbxPhoto.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPhoto.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.pbxPhoto.DrawBorderShadow = True
        Me.pbxPhoto.Location = New System.Drawing.Point(47, 81)
        Me.pbxPhoto.MaintainAspectRatio = False
        Me.pbxPhoto.Name = "pbxPhoto"
        Me.pbxPhoto.Size = New System.Drawing.Size(129, 131)
        Me.pbxPhoto.TabIndex = 90
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(73, 29)
        Me.txtName.MaxLength = 20
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(312, 21)
        Me.txtName.TabIndex = 92
        '
        'lblMemberID
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblMemberID.Appearance = Appearance3
        Me.lblMemberID.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMemberID.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMemberID.Location = New System.Drawing.Point(12, 30)
        Me.lblMemberID.Name = "lblMemberID"
        Me.lblMemberID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMemberID.Size = New System.Drawing.Size(55, 20)
        Me.lblMemberID.TabIndex = 91
        Me.lblMemberID.Text = "Name:"
        '
        'btnCapture
        '
        Me.btnCapture.Enabled = False
        Me.btnCapture.Location = New System.Drawing.Point(265, 174)
        Me.btnCapture.Name = "btnCapture"
        Me.btnCapture.Size = New System.Drawing.Size(76, 23)
        Me.btnCapture.TabIndex = 95
        Me.btnCapture.Text = "Capture"
        '
        'btnStopCapture
        '
        Me.btnStopCapture.Enabled = False
        Me.btnStopCapture.Location = New System.Drawing.Point(265, 145)
        Me.btnStopCapture.Name = "btnStopCapture"
        Me.btnStopCapture.Size = New System.Drawing.Size(76, 23)
        Me.btnStopCapture.TabIndex = 94
        Me.btnStopCapture.Text = "Stop"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(265, 116)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(76, 23)
        Me.btnStart.TabIndex = 93
        Me.btnStart.Text = "Start"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(265, 229)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 96
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(356, 229)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 97
        Me.btnCancel.Text = "Cancel"
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(265, 71)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 98
        Me.btnImport.Text = "Import"
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        Me.dlgOpenFile.Filter = "Image Files (*.bmp, *.jpg, *.png)|*.bmp;*.jpg;*.png|All Files (*.*)|*.*"
        '
        'frmGetImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 284)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCapture)
        Me.Controls.Add(Me.btnStopCapture)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblMemberID)
        Me.Controls.Add(Me.pbxPhoto)
        Me.Name = "frmGetImage"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Get Image"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbxPhoto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblMemberID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnCapture As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnStopCapture As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnStart As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog

#End Region

End Class
