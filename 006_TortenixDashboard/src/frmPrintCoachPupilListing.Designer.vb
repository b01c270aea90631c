<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCoachPupilListing
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Coach Route from menu", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxCoachRoute = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCoachRoute)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(491, 127)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxCoachRoute
        '
        Me.cbxCoachRoute.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCoachRoute.LimitToList = True
        Me.cbxCoachRoute.Location = New System.Drawing.Point(134, 25)
        Me.cbxCoachRoute.MaxDropDownItems = 10
        Me.cbxCoachRoute.Name = "cbxCoachRoute"
        Me.cbxCoachRoute.Size = New System.Drawing.Size(217, 22)
        Me.cbxCoachRoute.TabIndex = 99
        UltraToolTipInfo1.ToolTipText = "Select the relevant Coach Route from menu"
        UltraToolTipInfo1.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCoachRoute, UltraToolTipInfo1)
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(52, 25)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel1.TabIndex = 100
        Me.UltraLabel1.Text = "Coach Route"
        '
        'dtFromDate
        '
        Me.dtFromDate.Location = New System.Drawing.Point(134, 53)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(99, 21)
        Me.dtFromDate.TabIndex = 101
        UltraToolTipInfo2.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtFromDate, UltraToolTipInfo2)
        '
        'dtToDate
        '
        Me.dtToDate.Location = New System.Drawing.Point(134, 80)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(99, 21)
        Me.dtToDate.TabIndex = 102
        UltraToolTipInfo3.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtToDate, UltraToolTipInfo3)
        '
        'UltraLabel2
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Location = New System.Drawing.Point(52, 53)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel2.TabIndex = 103
        Me.UltraLabel2.Text = "From Date"
        '
        'UltraLabel3
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.Location = New System.Drawing.Point(52, 80)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel3.TabIndex = 104
        Me.UltraLabel3.Text = "To Date"
        '
        'frmPrintCoachPupilListing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(491, 311)
        Me.Name = "frmPrintCoachPupilListing"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Coach Pupil Listing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCoachRoute As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
