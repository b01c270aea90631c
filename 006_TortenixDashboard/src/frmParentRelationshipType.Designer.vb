Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmParentRelationshipType
    Inherits frmRecordCardBase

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

    Friend WithEvents lblRelationshipTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRelationshipTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of an area.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of an area.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.lblRelationshipTypeDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRelationshipTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkAvailableOnline = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRelationshipTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAvailableOnline)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRelationshipTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRelationshipTypeDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 93)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'lblRelationshipTypeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblRelationshipTypeDsc.Appearance = Appearance1
        Me.lblRelationshipTypeDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblRelationshipTypeDsc.Name = "lblRelationshipTypeDsc"
        Me.lblRelationshipTypeDsc.Size = New System.Drawing.Size(101, 23)
        Me.lblRelationshipTypeDsc.TabIndex = 10
        Me.lblRelationshipTypeDsc.Text = "Relationship Type:"
        UltraToolTipInfo1.ToolTipText = "Type the name of an area."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblRelationshipTypeDsc, UltraToolTipInfo1)
        '
        'txtRelationshipTypeDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtRelationshipTypeDsc, Tortenix.CoreV4.EnableType.[Default])
        Me.txtRelationshipTypeDsc.Location = New System.Drawing.Point(138, 37)
        Me.txtRelationshipTypeDsc.MaxLength = 30
        Me.txtRelationshipTypeDsc.Name = "txtRelationshipTypeDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtRelationshipTypeDsc, 2)
        Me.txtRelationshipTypeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtRelationshipTypeDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of an area."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRelationshipTypeDsc, UltraToolTipInfo2)
        '
        'chkAvailableOnline
        '
        Me.chkAvailableOnline.Location = New System.Drawing.Point(465, 36)
        Me.chkAvailableOnline.Name = "chkAvailableOnline"
        Me.chkAvailableOnline.Size = New System.Drawing.Size(120, 20)
        Me.chkAvailableOnline.TabIndex = 12
        Me.chkAvailableOnline.Text = "Available Online"
        '
        'frmParentRelationshipType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmParentRelationshipType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Relationship Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRelationshipTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkAvailableOnline As UltraWinEditors.UltraCheckEditor
End Class
