<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintResourceHiresWithoutInstruments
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

    Friend WithEvents chkResourceGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by Resource Group ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Resource Group from menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkResourceGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxResourceGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkResourceGroup)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(584, 289)
        '
        'InboxControlStyler1
        '
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkResourceGroup
        '
        Me.chkResourceGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkResourceGroup.Location = New System.Drawing.Point(93, 76)
        Me.chkResourceGroup.Name = "chkResourceGroup"
        Me.chkResourceGroup.Size = New System.Drawing.Size(120, 24)
        Me.chkResourceGroup.TabIndex = 25
        Me.chkResourceGroup.Text = "Resource Group"
        UltraToolTipInfo1.ToolTipText = "Tick to filter by Resource Group "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceGroup, UltraToolTipInfo1)
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxResourceGroup.LimitToList = True
        Me.cbxResourceGroup.Location = New System.Drawing.Point(238, 77)
        Me.cbxResourceGroup.MaxDropDownItems = 10
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(247, 22)
        Me.cbxResourceGroup.TabIndex = 36
        UltraToolTipInfo2.ToolTipText = "Select the relevant Resource Group from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo2)
        Me.cbxResourceGroup.Visible = False
        '
        'frmPrintResourceHiresWithoutInstruments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(584, 478)
        Me.Name = "frmPrintResourceHiresWithoutInstruments"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Resource Stock"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
