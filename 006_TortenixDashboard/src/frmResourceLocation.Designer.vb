<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceLocation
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
    Friend WithEvents lblLocation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtResourceLocationDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a location for your resources", Infragistics.Win.ToolTipImage.Default, "Resource Location", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a location for your resources", Infragistics.Win.ToolTipImage.Default, "Resource Location", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtResourceLocationDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLocation = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResourceLocationDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLocation)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtResourceLocationDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(683, 85)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtResourceLocationDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtResourceLocationDsc, Tortenix.CoreV4.EnableType.Unspecified)
        Me.txtResourceLocationDsc.Location = New System.Drawing.Point(122, 26)
        Me.txtResourceLocationDsc.MaxLength = 50
        Me.txtResourceLocationDsc.Name = "txtResourceLocationDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtResourceLocationDsc, 2)
        Me.txtResourceLocationDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtResourceLocationDsc.TabIndex = 10
        UltraToolTipInfo11.ToolTipText = "Enter a location for your resources"
        UltraToolTipInfo11.ToolTipTitle = "Resource Location"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtResourceLocationDsc, UltraToolTipInfo11)
        '
        'lblLocation
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblLocation.Appearance = Appearance44
        Me.lblLocation.Location = New System.Drawing.Point(16, 30)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(100, 23)
        Me.lblLocation.TabIndex = 11
        Me.lblLocation.Text = "Location:"
        UltraToolTipInfo1.ToolTipText = "Enter a location for your resources"
        UltraToolTipInfo1.ToolTipTitle = "Resource Location"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLocation, UltraToolTipInfo1)
        '
        'frmResourceLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(683, 274)
        Me.Name = "frmResourceLocation"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Locations"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResourceLocationDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
