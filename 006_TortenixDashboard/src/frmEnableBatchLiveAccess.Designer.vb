<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEnableBatchLiveAccess
    Inherits frmProcessBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choose to either replace the current activity list or to merge with the current activity li" &
        "st", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.optUpdateType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optUpdateType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optUpdateType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(602, 157)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 321)
        Me.StatusBar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.StatusBar.Size = New System.Drawing.Size(602, 25)
        '
        'optUpdateType
        '
        Me.optUpdateType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optUpdateType.CheckedIndex = 0
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "T"c
        ValueListItem1.DisplayText = "Teachers"
        ValueListItem2.DataValue = "P"c
        ValueListItem2.DisplayText = "Parents"
        Me.optUpdateType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optUpdateType.ItemSpacingVertical = 6
        Me.optUpdateType.Location = New System.Drawing.Point(66, 55)
        Me.optUpdateType.Name = "optUpdateType"
        Me.optUpdateType.Size = New System.Drawing.Size(210, 68)
        Me.optUpdateType.TabIndex = 2
        Me.optUpdateType.Text = "Teachers"
        UltraToolTipInfo1.ToolTipText = "Choose to either replace the current activity list or to merge with the current a" &
    "ctivity list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optUpdateType, UltraToolTipInfo1)
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(66, 34)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(290, 15)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "Send a live access invitation email to all unregistered:"
        '
        'frmEnableBatchLiveAccess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 346)
        Me.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.Name = "frmEnableBatchLiveAccess"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Enable Live Access"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optUpdateType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optUpdateType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
