<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExternalPupilImport
    Inherits Tortenix.Dashboard.frmProcessBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether to replace all existing external pupils or to only update the existing ext" &
                "ernal pupils with any new records, by ticking a box", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to browse files", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the file you would like to import", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.optImportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.txtImportFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblImportFile = New Infragistics.Win.Misc.UltraLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optImportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnBrowse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtImportFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblImportFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optImportType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(788, 211)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 375)
        Me.StatusBar.Size = New System.Drawing.Size(788, 20)
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'optImportType
        '
        Me.optImportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optImportType.CheckedIndex = 0
        ValueListItem1.DataValue = CType(1S, Short)
        ValueListItem1.DisplayText = "Replace all existing external pupils"
        ValueListItem2.DataValue = CType(2S, Short)
        ValueListItem2.DisplayText = "Update existing external pupils (insert new records)"
        Me.optImportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optImportType.ItemSpacingVertical = 8
        Me.optImportType.Location = New System.Drawing.Point(48, 33)
        Me.optImportType.Name = "optImportType"
        Me.optImportType.Size = New System.Drawing.Size(291, 45)
        Me.optImportType.TabIndex = 9
        Me.optImportType.Text = "Replace all existing external pupils"
        UltraToolTipInfo1.ToolTipText = "Select whether to replace all existing external pupils or to only update the exis" &
    "ting external pupils with any new records, by ticking a box"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optImportType, UltraToolTipInfo1)
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(645, 111)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 23)
        Me.btnBrowse.TabIndex = 12
        Me.btnBrowse.Text = "..."
        UltraToolTipInfo2.ToolTipText = "Click to browse files"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnBrowse, UltraToolTipInfo2)
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(110, 112)
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.ReadOnly = True
        Me.txtImportFile.Size = New System.Drawing.Size(529, 21)
        Me.txtImportFile.TabIndex = 11
        UltraToolTipInfo3.ToolTipText = "Enter the file you would like to import"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtImportFile, UltraToolTipInfo3)
        '
        'lblImportFile
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblImportFile.Appearance = Appearance1
        Me.lblImportFile.Location = New System.Drawing.Point(25, 115)
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Size = New System.Drawing.Size(79, 23)
        Me.lblImportFile.TabIndex = 10
        Me.lblImportFile.Text = "Import File:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Comma Seperated Files|*.csv"
        '
        'frmExternalPupilImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(788, 395)
        Me.Name = "frmExternalPupilImport"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Import External Pupils"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optImportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents optImportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtImportFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblImportFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
