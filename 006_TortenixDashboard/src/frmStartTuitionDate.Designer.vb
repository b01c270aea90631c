Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartTuitionDate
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
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to confirm date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to cancel this data entry", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the tuition start date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box to specify the tuition start date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.lblPupilInfo = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.rdoSpecifiedDate = New System.Windows.Forms.RadioButton()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(327, 239)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        UltraToolTipInfo5.ToolTipText = "Click to confirm date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnOK, UltraToolTipInfo5)
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(417, 239)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        UltraToolTipInfo6.ToolTipText = "Click to cancel this data entry"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnCancel, UltraToolTipInfo6)
        '
        'lblPupilInfo
        '
        Me.lblPupilInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblPupilInfo.Name = "lblPupilInfo"
        Me.lblPupilInfo.Size = New System.Drawing.Size(406, 114)
        Me.lblPupilInfo.TabIndex = 2
        Me.lblPupilInfo.Text = "UltraLabel1"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(128, 105)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpStartDate.TabIndex = 4
        UltraToolTipInfo7.ToolTipText = "Enter the tuition start date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartDate, UltraToolTipInfo7)
        '
        'rdoSpecifiedDate
        '
        Me.rdoSpecifiedDate.AutoSize = True
        Me.rdoSpecifiedDate.Checked = True
        Me.rdoSpecifiedDate.Location = New System.Drawing.Point(12, 107)
        Me.rdoSpecifiedDate.Name = "rdoSpecifiedDate"
        Me.rdoSpecifiedDate.Size = New System.Drawing.Size(95, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSpecifiedDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSpecifiedDate.TabIndex = 5
        Me.rdoSpecifiedDate.TabStop = True
        Me.rdoSpecifiedDate.Text = "Specified Date"
        UltraToolTipInfo8.ToolTipText = "Tick box to specify the tuition start date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSpecifiedDate, UltraToolTipInfo8)
        Me.rdoSpecifiedDate.UseVisualStyleBackColor = True
        '
        'frmStartTuitionDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(526, 291)
        Me.Controls.Add(Me.rdoSpecifiedDate)
        Me.Controls.Add(Me.dtpStartDate)
        Me.Controls.Add(Me.lblPupilInfo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmStartTuitionDate"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Tuition Start  Date"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.lblPupilInfo, 0)
        Me.Controls.SetChildIndex(Me.dtpStartDate, 0)
        Me.Controls.SetChildIndex(Me.rdoSpecifiedDate, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPupilInfo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents rdoSpecifiedDate As System.Windows.Forms.RadioButton
End Class
