<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCourse
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblCourseDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCourseDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCourseShortDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCourseShortDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkAutoDiariseDefault As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the course.", Infragistics.Win.ToolTipImage.[Default], "Courses", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the short description.", Infragistics.Win.ToolTipImage.[Default], "Courses", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if diarise automatically by default.", Infragistics.Win.ToolTipImage.[Default], "Courses", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblCourseDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtCourseDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblCourseShortDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtCourseShortDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkAutoDiariseDefault = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCourseDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCourseShortDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoDiariseDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCourseDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCourseDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCourseShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCourseShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAutoDiariseDefault)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 136)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Course"
        '
        'lblCourseDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblCourseDsc.Appearance = Appearance1
        Me.lblCourseDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblCourseDsc.Name = "lblCourseDsc"
        Me.lblCourseDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblCourseDsc.TabIndex = 10
        Me.lblCourseDsc.Text = "Course:"
        '
        'txtCourseDsc
        '
        Me.txtCourseDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtCourseDsc.MaxLength = 50
        Me.txtCourseDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtCourseDsc.Name = "txtCourseDsc"
        Me.txtCourseDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the course."
        UltraToolTipInfo1.ToolTipTitle = "Courses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCourseDsc, UltraToolTipInfo1)
        '
        'lblCourseShortDsc
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblCourseShortDsc.Appearance = Appearance2
        Me.lblCourseShortDsc.Location = New System.Drawing.Point(9, 62)
        Me.lblCourseShortDsc.Name = "lblCourseShortDsc"
        Me.lblCourseShortDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblCourseShortDsc.TabIndex = 12
        Me.lblCourseShortDsc.Text = "Short Description:"
        '
        'txtCourseShortDsc
        '
        Me.txtCourseShortDsc.Location = New System.Drawing.Point(155, 62)
        Me.txtCourseShortDsc.MaxLength = 20
        Me.txtCourseShortDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtCourseShortDsc.Name = "txtCourseShortDsc"
        Me.txtCourseShortDsc.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the short description."
        UltraToolTipInfo2.ToolTipTitle = "Courses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCourseShortDsc, UltraToolTipInfo2)
        '
        'chkAutoDiariseDefault
        '
        Me.chkAutoDiariseDefault.Location = New System.Drawing.Point(155, 89)
        Me.chkAutoDiariseDefault.Size = New System.Drawing.Size(260, 21)
        Me.chkAutoDiariseDefault.Text = "Diarise automatically by default"
        Me.chkAutoDiariseDefault.Name = "chkAutoDiariseDefault"
        Me.chkAutoDiariseDefault.TabIndex = 14
        UltraToolTipInfo3.ToolTipText = "Tick if diarise automatically by default."
        UltraToolTipInfo3.ToolTipTitle = "Courses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAutoDiariseDefault, UltraToolTipInfo3)
        '
        'frmCourse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 326)
        Me.Name = "frmCourse"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Courses"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCourseDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCourseShortDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoDiariseDefault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
