<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTuitionCreditAnalysis
    Inherits frmPrintBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to sort by Debtor", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to sort by Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Pupils with no credit", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to sort by History", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Date for Analysis", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Archived Pupils", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.rdoByDebtor = New System.Windows.Forms.RadioButton()
        Me.rdoByTeacher = New System.Windows.Forms.RadioButton()
        Me.chkNegBalance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxSortBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoHistory = New System.Windows.Forms.RadioButton()
        Me.dtpAsOfDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkArchive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNegBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxSortBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSortBy.SuspendLayout()
        CType(Me.dtpAsOfDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkArchive)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpAsOfDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxSortBy)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkNegBalance)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(451, 186)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'rdoByDebtor
        '
        Me.rdoByDebtor.AutoSize = True
        Me.rdoByDebtor.Checked = True
        Me.rdoByDebtor.Location = New System.Drawing.Point(13, 20)
        Me.rdoByDebtor.Name = "rdoByDebtor"
        Me.rdoByDebtor.Size = New System.Drawing.Size(57, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByDebtor, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByDebtor.TabIndex = 1
        Me.rdoByDebtor.TabStop = True
        Me.rdoByDebtor.Text = "Debtor"
        UltraToolTipInfo1.ToolTipText = "Tick to sort by Debtor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByDebtor, UltraToolTipInfo1)
        Me.rdoByDebtor.UseVisualStyleBackColor = True
        '
        'rdoByTeacher
        '
        Me.rdoByTeacher.AutoSize = True
        Me.rdoByTeacher.Location = New System.Drawing.Point(13, 48)
        Me.rdoByTeacher.Name = "rdoByTeacher"
        Me.rdoByTeacher.Size = New System.Drawing.Size(65, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByTeacher, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByTeacher.TabIndex = 2
        Me.rdoByTeacher.Text = "Teacher"
        UltraToolTipInfo2.ToolTipText = "Tick to sort by Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByTeacher, UltraToolTipInfo2)
        Me.rdoByTeacher.UseVisualStyleBackColor = True
        '
        'chkNegBalance
        '
        Me.chkNegBalance.Location = New System.Drawing.Point(26, 70)
        Me.chkNegBalance.Name = "chkNegBalance"
        Me.chkNegBalance.Size = New System.Drawing.Size(309, 30)
        Me.chkNegBalance.TabIndex = 3
        Me.chkNegBalance.Text = "Only include pupils with no credit at the given date."
        UltraToolTipInfo3.ToolTipText = "Tick to include Pupils with no credit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNegBalance, UltraToolTipInfo3)
        '
        'UltraLabel1
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance3
        Me.UltraLabel1.Location = New System.Drawing.Point(29, 49)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(124, 23)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "Analyse credits as of:"
        '
        'gbxSortBy
        '
        Me.gbxSortBy.Controls.Add(Me.rdoHistory)
        Me.gbxSortBy.Controls.Add(Me.rdoByDebtor)
        Me.gbxSortBy.Controls.Add(Me.rdoByTeacher)
        Me.gbxSortBy.Location = New System.Drawing.Point(305, 28)
        Me.gbxSortBy.Name = "gbxSortBy"
        Me.gbxSortBy.Size = New System.Drawing.Size(106, 107)
        Me.gbxSortBy.TabIndex = 5
        Me.gbxSortBy.Text = "Sort by"
        '
        'rdoHistory
        '
        Me.rdoHistory.AutoSize = True
        Me.rdoHistory.Location = New System.Drawing.Point(13, 78)
        Me.rdoHistory.Name = "rdoHistory"
        Me.rdoHistory.Size = New System.Drawing.Size(57, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHistory, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHistory.TabIndex = 3
        Me.rdoHistory.TabStop = True
        Me.rdoHistory.Text = "History"
        UltraToolTipInfo4.ToolTipText = "Tick to sort by History"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHistory, UltraToolTipInfo4)
        Me.rdoHistory.UseVisualStyleBackColor = True
        '
        'dtpAsOfDate
        '
        Me.dtpAsOfDate.Location = New System.Drawing.Point(173, 47)
        Me.dtpAsOfDate.Name = "dtpAsOfDate"
        Me.dtpAsOfDate.Size = New System.Drawing.Size(80, 21)
        Me.dtpAsOfDate.TabIndex = 55
        UltraToolTipInfo5.ToolTipText = "Enter the Date for Analysis"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAsOfDate, UltraToolTipInfo5)
        '
        'chkArchive
        '
        Me.chkArchive.Location = New System.Drawing.Point(26, 99)
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Size = New System.Drawing.Size(259, 30)
        Me.chkArchive.TabIndex = 56
        Me.chkArchive.Text = "Include archived pupils"
        UltraToolTipInfo6.ToolTipText = "Tick to include Archived Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArchive, UltraToolTipInfo6)
        Me.chkArchive.Visible = False
        '
        'frmPrintTuitionCreditAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 375)
        Me.Name = "frmPrintTuitionCreditAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Tuition Credit Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNegBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxSortBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSortBy.ResumeLayout(False)
        Me.gbxSortBy.PerformLayout()
        CType(Me.dtpAsOfDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkNegBalance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoByTeacher As RadioButton
    Friend WithEvents rdoByDebtor As RadioButton
    Friend WithEvents gbxSortBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dtpAsOfDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents rdoHistory As RadioButton
    Friend WithEvents chkArchive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
