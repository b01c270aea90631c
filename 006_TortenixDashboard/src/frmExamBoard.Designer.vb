<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExamBoard
    Inherits Tortenix.Dashboard.frmRecordCardBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Exam Board Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Exam Board Name", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblExamBoardName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtExamBoardName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExamBoardName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtExamBoardName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblExamBoardName)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(684, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblExamBoardName
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblExamBoardName.Appearance = Appearance1
        Me.lblExamBoardName.Location = New System.Drawing.Point(49, 44)
        Me.lblExamBoardName.Name = "lblExamBoardName"
        Me.lblExamBoardName.Size = New System.Drawing.Size(100, 23)
        Me.lblExamBoardName.TabIndex = 2
        Me.lblExamBoardName.Text = "Exam Board:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for <br/>this exam board.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Exam Board Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblExamBoardName, UltraToolTipInfo1)
        '
        'txtExamBoardName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtExamBoardName, Tortenix.CoreV4.EnableType.Hidden)
        Me.txtExamBoardName.Location = New System.Drawing.Point(155, 41)
        Me.txtExamBoardName.Name = "txtExamBoardName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtExamBoardName, 2)
        Me.txtExamBoardName.Size = New System.Drawing.Size(239, 21)
        Me.txtExamBoardName.TabIndex = 3
        UltraToolTipInfo2.ToolTipTextFormatted = "Type a name for <br/>this exam board.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Exam Board Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExamBoardName, UltraToolTipInfo2)
        '
        'frmExamBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 298)
        Me.Name = "frmExamBoard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Exam Boards"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExamBoardName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblExamBoardName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtExamBoardName As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
