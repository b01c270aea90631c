<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintServiceAdvice
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxAcademicYear As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific School", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant School from the list", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Academic Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant Year", Infragistics.Win.ToolTipImage.Default, "Academic Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Billing Type", Infragistics.Win.ToolTipImage.Default, "Calendar", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calendar", Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxAcademicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxAcademicYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(450, 171)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkSchool
        '
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(96, 92)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(57, 24)
        Me.chkSchool.TabIndex = 29
        Me.chkSchool.Text = "School"
        UltraToolTipInfo1.ToolTipText = "Tick for a specific School"
        UltraToolTipInfo1.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo1)
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(164, 92)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(240, 22)
        Me.cbxSchool.TabIndex = 33
        UltraToolTipInfo2.ToolTipText = "Select the relevant School from the list"
        UltraToolTipInfo2.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo2)
        Me.cbxSchool.Visible = False
        '
        'Label4
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.Label4.Appearance = Appearance1
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(57, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = " Year:"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select an academic year<br/>for which to print Service <br/>Advice notes."
        UltraToolTipInfo3.ToolTipTitle = "Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label4, UltraToolTipInfo3)
        '
        'cbxAcademicYear
        '
        Me.cbxAcademicYear.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxAcademicYear.LimitToList = True
        Me.cbxAcademicYear.Location = New System.Drawing.Point(164, 58)
        Me.cbxAcademicYear.MaxDropDownItems = 10
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(77, 22)
        Me.cbxAcademicYear.TabIndex = 40
        UltraToolTipInfo7.ToolTipText = "Enter the relevant Year"
        UltraToolTipInfo7.ToolTipTitle = "Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcademicYear, UltraToolTipInfo7)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(164, 25)
        Me.cbxBillingType.MaxDropDownItems = 10
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(240, 22)
        Me.cbxBillingType.TabIndex = 42
        UltraToolTipInfo4.ToolTipText = "Select the relevant Billing Type"
        UltraToolTipInfo4.ToolTipTitle = "Calendar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo4)
        '
        'lblBillingType
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance4
        Me.lblBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingType.Location = New System.Drawing.Point(57, 25)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(96, 16)
        Me.lblBillingType.TabIndex = 43
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo5.ToolTipTextFormatted = "Select a calendar for <br/>which to print Service <br/>Advice notes."
        UltraToolTipInfo5.ToolTipTitle = "Calendar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo5)
        '
        'frmPrintServiceAdvice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(450, 355)
        Me.Name = "frmPrintServiceAdvice"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Service Advice"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
End Class
