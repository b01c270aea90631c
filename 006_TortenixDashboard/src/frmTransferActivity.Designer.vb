<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransferActivity
    Inherits Tortenix.Dashboard.frmProcessBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select what to transfer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblActivityGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTransferFrom = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTransferTo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraOptionSet1 = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTransferFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTransferTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraOptionSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraOptionSet1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTransferTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTransferFrom)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(578, 257)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 421)
        Me.StatusBar.Size = New System.Drawing.Size(578, 20)
        '
        'lblActivityGroup
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblActivityGroup.Appearance = Appearance10
        Me.lblActivityGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityGroup.Location = New System.Drawing.Point(51, 148)
        Me.lblActivityGroup.Name = "lblActivityGroup"
        Me.lblActivityGroup.Size = New System.Drawing.Size(166, 23)
        Me.lblActivityGroup.TabIndex = 2
        Me.lblActivityGroup.Text = "Transfer from:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups" & _
    " need to be set up before <br/>Activities."
        UltraToolTipInfo7.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityGroup, UltraToolTipInfo7)
        '
        'cbxTransferFrom
        '
        Me.cbxTransferFrom.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTransferFrom.LimitToList = True
        Me.cbxTransferFrom.Location = New System.Drawing.Point(223, 148)
        Me.cbxTransferFrom.MaxDropDownItems = 10
        Me.cbxTransferFrom.Name = "cbxTransferFrom"
        Me.cbxTransferFrom.Size = New System.Drawing.Size(200, 22)
        Me.cbxTransferFrom.TabIndex = 3
        UltraToolTipInfo8.ToolTipTextFormatted = "Select where to transfer from, from the menu"
        UltraToolTipInfo8.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTransferFrom, UltraToolTipInfo8)
        '
        'UltraLabel1
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance5
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(31, 19)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(375, 23)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "Use this function to move all references from one record to another."
        UltraToolTipInfo1.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups" & _
    " need to be set up before <br/>Activities."
        UltraToolTipInfo1.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo1)
        '
        'UltraLabel2
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance9
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(51, 187)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(166, 23)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "Transfer to:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups" & _
    " need to be set up before <br/>Activities."
        UltraToolTipInfo2.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo2)
        '
        'cbxTransferTo
        '
        Me.cbxTransferTo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTransferTo.LimitToList = True
        Me.cbxTransferTo.Location = New System.Drawing.Point(223, 187)
        Me.cbxTransferTo.MaxDropDownItems = 10
        Me.cbxTransferTo.Name = "cbxTransferTo"
        Me.cbxTransferTo.Size = New System.Drawing.Size(200, 22)
        Me.cbxTransferTo.TabIndex = 6
        UltraToolTipInfo3.ToolTipTextFormatted = "Select where to transfer to, from the menu"
        UltraToolTipInfo3.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTransferTo, UltraToolTipInfo3)
        '
        'UltraOptionSet1
        '
        Me.UltraOptionSet1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraOptionSet1.CheckedIndex = 0
        ValueListItem1.DataValue = 0
        ValueListItem1.DisplayText = "Activities"
        ValueListItem2.DataValue = 1
        ValueListItem2.DisplayText = "Ethnic Groups"
        ValueListItem3.DataValue = 2
        ValueListItem3.DisplayText = "Register Keys"
        ValueListItem4.DataValue = 3
        ValueListItem4.DisplayText = "Task Results"
        Me.UltraOptionSet1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.UltraOptionSet1.ItemSpacingVertical = 8
        Me.UltraOptionSet1.Location = New System.Drawing.Point(144, 48)
        Me.UltraOptionSet1.Name = "UltraOptionSet1"
        Me.UltraOptionSet1.Size = New System.Drawing.Size(128, 88)
        Me.UltraOptionSet1.TabIndex = 17
        Me.UltraOptionSet1.Text = "Activities"
        UltraToolTipInfo4.ToolTipText = "Select what to transfer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraOptionSet1, UltraToolTipInfo4)
        '
        'frmTransferActivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 441)
        Me.Name = "frmTransferActivity"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Transfer Activity"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTransferFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTransferTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraOptionSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTransferTo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTransferFrom As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraOptionSet1 As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
