<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegisterKey
    Inherits Dashboard.frmRecordCardBase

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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblRegisterDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRegisterKeyDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRegisterKeyCodes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a Description for the Register Key", Infragistics.Win.ToolTipImage.[Default], "Register Key", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a Description for the Register Key", Infragistics.Win.ToolTipImage.[Default], "Register Key", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Register Key Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Register Key Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Present", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Customer Billed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegisterKey))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Colour", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Colour", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblRegisterDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRegisterKeyDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRegisterKeyCodes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkbxPresent = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkChargeable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxColor = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegisterKeyDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegisterKeyCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkbxPresent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxColor)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkChargeable)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkbxPresent)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRegisterKeyDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRegisterDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRegisterKeyCodes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.frmBase_Fill_Panel, "frmBase_Fill_Panel")
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblRegisterDsc
        '
        resources.ApplyResources(Appearance2, "Appearance2")
        Me.lblRegisterDsc.Appearance = Appearance2
        resources.ApplyResources(Me.lblRegisterDsc, "lblRegisterDsc")
        Me.lblRegisterDsc.Name = "lblRegisterDsc"
        resources.ApplyResources(UltraToolTipInfo6, "UltraToolTipInfo6")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblRegisterDsc, UltraToolTipInfo6)
        '
        'txtRegisterKeyDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtRegisterKeyDsc, Tortenix.CoreV4.EnableType.Normal)
        resources.ApplyResources(Me.txtRegisterKeyDsc, "txtRegisterKeyDsc")
        Me.txtRegisterKeyDsc.MaxLength = 50
        Me.txtRegisterKeyDsc.Name = "txtRegisterKeyDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtRegisterKeyDsc, 2)
        resources.ApplyResources(UltraToolTipInfo5, "UltraToolTipInfo5")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRegisterKeyDsc, UltraToolTipInfo5)
        '
        'Label1
        '
        resources.ApplyResources(Appearance3, "Appearance3")
        Me.Label1.Appearance = Appearance3
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        resources.ApplyResources(UltraToolTipInfo8, "UltraToolTipInfo8")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo8)
        '
        'txtRegisterKeyCodes
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtRegisterKeyCodes, Tortenix.CoreV4.EnableType.Normal)
        resources.ApplyResources(Me.txtRegisterKeyCodes, "txtRegisterKeyCodes")
        Me.txtRegisterKeyCodes.MaxLength = 50
        Me.txtRegisterKeyCodes.Name = "txtRegisterKeyCodes"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtRegisterKeyCodes, 2)
        resources.ApplyResources(UltraToolTipInfo7, "UltraToolTipInfo7")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRegisterKeyCodes, UltraToolTipInfo7)
        '
        'chkbxPresent
        '
        resources.ApplyResources(Me.chkbxPresent, "chkbxPresent")
        Me.chkbxPresent.Name = "chkbxPresent"
        resources.ApplyResources(UltraToolTipInfo4, "UltraToolTipInfo4")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkbxPresent, UltraToolTipInfo4)
        '
        'chkChargeable
        '
        resources.ApplyResources(Me.chkChargeable, "chkChargeable")
        Me.chkChargeable.Name = "chkChargeable"
        resources.ApplyResources(UltraToolTipInfo3, "UltraToolTipInfo3")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeable, UltraToolTipInfo3)
        '
        'cbxColor
        '
        Me.cbxColor.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        resources.ApplyResources(Me.cbxColor, "cbxColor")
        Me.cbxColor.Name = "cbxColor"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxColor, UltraToolTipInfo1)
        '
        'UltraLabel1
        '
        resources.ApplyResources(Appearance1, "Appearance1")
        Me.UltraLabel1.Appearance = Appearance1
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo2")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo2)
        '
        'frmRegisterKey
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmRegisterKey"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegisterKeyDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegisterKeyCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkbxPresent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkbxPresent As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkChargeable As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxColor As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
