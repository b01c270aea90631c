<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCoachRegister
    Inherits frmPrintBase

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
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Coach Route from menu", Infragistics.Win.ToolTipImage.[Default], "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter how many day's registers you wish to produce", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblCoachRoute = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCoachRoute = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.upDays = New System.Windows.Forms.NumericUpDown()
        Me.lblDays = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDays)
        Me.frmBase_Fill_Panel.Controls.Add(Me.upDays)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCoachRoute)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCoachRoute)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(465, 145)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblDate
        '
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblDate.Appearance = Appearance10
        Me.lblDate.Location = New System.Drawing.Point(45, 75)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(76, 23)
        Me.lblDate.TabIndex = 107
        Me.lblDate.Text = "From Date:"
        '
        'dtFromDate
        '
        Me.dtFromDate.Location = New System.Drawing.Point(127, 75)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(99, 21)
        Me.dtFromDate.TabIndex = 106
        UltraToolTipInfo1.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtFromDate, UltraToolTipInfo1)
        '
        'lblCoachRoute
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblCoachRoute.Appearance = Appearance13
        Me.lblCoachRoute.Location = New System.Drawing.Point(45, 47)
        Me.lblCoachRoute.Name = "lblCoachRoute"
        Me.lblCoachRoute.Size = New System.Drawing.Size(76, 23)
        Me.lblCoachRoute.TabIndex = 105
        Me.lblCoachRoute.Text = "Coach Route:"
        '
        'cbxCoachRoute
        '
        Me.cbxCoachRoute.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCoachRoute.LimitToList = True
        Me.cbxCoachRoute.Location = New System.Drawing.Point(127, 47)
        Me.cbxCoachRoute.MaxDropDownItems = 10
        Me.cbxCoachRoute.Name = "cbxCoachRoute"
        Me.cbxCoachRoute.Size = New System.Drawing.Size(217, 22)
        Me.cbxCoachRoute.TabIndex = 104
        UltraToolTipInfo2.ToolTipText = "Select relevant Coach Route from menu"
        UltraToolTipInfo2.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCoachRoute, UltraToolTipInfo2)
        '
        'upDays
        '
        Me.upDays.Location = New System.Drawing.Point(127, 103)
        Me.upDays.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.upDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.upDays.Name = "upDays"
        Me.upDays.Size = New System.Drawing.Size(34, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.upDays, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.upDays.TabIndex = 108
        UltraToolTipInfo4.ToolTipText = "Enter how many day's registers you wish to produce"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.upDays, UltraToolTipInfo4)
        Me.upDays.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblDays
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblDays.Appearance = Appearance2
        Me.lblDays.Location = New System.Drawing.Point(45, 100)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(76, 23)
        Me.lblDays.TabIndex = 109
        Me.lblDays.Text = "No of Days:"
        '
        'frmPrintCoachRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(465, 334)
        Me.Name = "frmPrintCoachRegister"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Coach Register"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblCoachRoute As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCoachRoute As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblDays As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents upDays As System.Windows.Forms.NumericUpDown
End Class
