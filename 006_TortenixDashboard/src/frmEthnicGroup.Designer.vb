<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEthnicGroup
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents lblEthnicDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEthnicGroupDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEMSCodes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Ethnic Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEthnicGroup))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Ethnic Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Central Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Central Code", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblEthnicDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEthnicGroupDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEMSCodes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEthnicGroupDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMSCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEthnicGroupDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEthnicDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEMSCodes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.frmBase_Fill_Panel, "frmBase_Fill_Panel")
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblEthnicDsc
        '
        resources.ApplyResources(Appearance1, "Appearance1")
        Me.lblEthnicDsc.Appearance = Appearance1
        resources.ApplyResources(Me.lblEthnicDsc, "lblEthnicDsc")
        Me.lblEthnicDsc.Name = "lblEthnicDsc"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo2")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEthnicDsc, UltraToolTipInfo2)
        '
        'txtEthnicGroupDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEthnicGroupDsc, Tortenix.CoreV4.EnableType.Hidden)
        resources.ApplyResources(Me.txtEthnicGroupDsc, "txtEthnicGroupDsc")
        Me.txtEthnicGroupDsc.MaxLength = 50
        Me.txtEthnicGroupDsc.Name = "txtEthnicGroupDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEthnicGroupDsc, 2)
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEthnicGroupDsc, UltraToolTipInfo1)
        '
        'Label1
        '
        resources.ApplyResources(Appearance2, "Appearance2")
        Me.Label1.Appearance = Appearance2
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        resources.ApplyResources(UltraToolTipInfo4, "UltraToolTipInfo4")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo4)
        '
        'txtEMSCodes
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEMSCodes, Tortenix.CoreV4.EnableType.Hidden)
        resources.ApplyResources(Me.txtEMSCodes, "txtEMSCodes")
        Me.txtEMSCodes.MaxLength = 50
        Me.txtEMSCodes.Name = "txtEMSCodes"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEMSCodes, 2)
        resources.ApplyResources(UltraToolTipInfo3, "UltraToolTipInfo3")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEMSCodes, UltraToolTipInfo3)
        '
        'frmEthnicGroup
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmEthnicGroup"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEthnicGroupDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMSCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
