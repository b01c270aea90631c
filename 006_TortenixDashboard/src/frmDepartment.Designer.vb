<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepartment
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDepartmentDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDepartmentDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this Department.", Infragistics.Win.ToolTipImage.[Default], "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this Department.", Infragistics.Win.ToolTipImage.[Default], "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblDepartmentDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDepartmentDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDepartmentDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtDepartmentDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDepartmentDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(684, 99)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblDepartmentDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblDepartmentDsc.Appearance = Appearance1
        Me.lblDepartmentDsc.Location = New System.Drawing.Point(79, 34)
        Me.lblDepartmentDsc.Name = "lblDepartmentDsc"
        Me.lblDepartmentDsc.Size = New System.Drawing.Size(100, 23)
        Me.lblDepartmentDsc.TabIndex = 10
        Me.lblDepartmentDsc.Text = "Department:"
        UltraToolTipInfo1.ToolTipText = "Type a name for this Department."
        UltraToolTipInfo1.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDepartmentDsc, UltraToolTipInfo1)
        '
        'txtDepartmentDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDepartmentDsc, Tortenix.CoreV4.EnableType.Never)
        Me.txtDepartmentDsc.Location = New System.Drawing.Point(185, 30)
        Me.txtDepartmentDsc.MaxLength = 30
        Me.txtDepartmentDsc.Name = "txtDepartmentDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDepartmentDsc, 2)
        Me.txtDepartmentDsc.Size = New System.Drawing.Size(200, 21)
        Me.txtDepartmentDsc.TabIndex = 5
        UltraToolTipInfo2.ToolTipText = "Type a name for this Department."
        UltraToolTipInfo2.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDepartmentDsc, UltraToolTipInfo2)
        '
        'frmDepartment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 288)
        Me.Name = "frmDepartment"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Departments"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDepartmentDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
