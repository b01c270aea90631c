<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintContactZendevioLogins
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents rdoPayers As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTeachers As System.Windows.Forms.RadioButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to Reprint Credits", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to print New Credits", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show Address and Contact Detail", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.rdoPayers = New System.Windows.Forms.RadioButton()
        Me.rdoTeachers = New System.Windows.Forms.RadioButton()
        Me.chkShowDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.lblProgress = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProgress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkShowDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoPayers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoTeachers)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(6)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(646, 182)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'rdoPayers
        '
        Me.rdoPayers.BackColor = System.Drawing.Color.Transparent
        Me.rdoPayers.Location = New System.Drawing.Point(56, 47)
        Me.rdoPayers.Name = "rdoPayers"
        Me.rdoPayers.Size = New System.Drawing.Size(104, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPayers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPayers.TabIndex = 35
        Me.rdoPayers.Text = "Payers"
        UltraToolTipInfo1.ToolTipText = "Tick this to Reprint Credits"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPayers, UltraToolTipInfo1)
        Me.rdoPayers.UseVisualStyleBackColor = False
        '
        'rdoTeachers
        '
        Me.rdoTeachers.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeachers.Checked = True
        Me.rdoTeachers.Location = New System.Drawing.Point(56, 20)
        Me.rdoTeachers.Name = "rdoTeachers"
        Me.rdoTeachers.Size = New System.Drawing.Size(104, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeachers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeachers.TabIndex = 34
        Me.rdoTeachers.TabStop = True
        Me.rdoTeachers.Text = "Teachers"
        UltraToolTipInfo2.ToolTipText = "Tick this to print New Credits"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeachers, UltraToolTipInfo2)
        Me.rdoTeachers.UseVisualStyleBackColor = False
        '
        'chkShowDetail
        '
        Me.chkShowDetail.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkShowDetail.Location = New System.Drawing.Point(56, 92)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(241, 20)
        Me.chkShowDetail.TabIndex = 59
        Me.chkShowDetail.Text = "Show Detail"
        UltraToolTipInfo3.ToolTipText = "Show Address and Contact Detail"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowDetail, UltraToolTipInfo3)
        '
        'BackgroundWorker1
        '
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(56, 128)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(578, 23)
        Me.lblProgress.TabIndex = 60
        '
        'frmPrintContactZendevioLogins
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(646, 371)
        Me.Margin = New System.Windows.Forms.Padding(12)
        Me.Name = "frmPrintContactZendevioLogins"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Zendevio Logins"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkShowDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblProgress As Infragistics.Win.Misc.UltraLabel
End Class
