<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPrintResourceBarCodeLabels
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter First Label Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Total number of Labels", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtFirstBarCode = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNoOfLabels = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkPrintSpecific = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblSpecificLabelNumbers = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSpecificLabels = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblInstructions = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNoOfLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpecificLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInstructions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSpecificLabels)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSpecificLabelNumbers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkPrintSpecific)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNoOfLabels)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFirstBarCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(496, 285)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtFirstBarCode
        '
        Me.txtFirstBarCode.Location = New System.Drawing.Point(215, 38)
        Me.txtFirstBarCode.MaskInput = "nnnnnnnnnnnn"
        Me.txtFirstBarCode.Name = "txtFirstBarCode"
        Me.txtFirstBarCode.Size = New System.Drawing.Size(96, 21)
        Me.txtFirstBarCode.TabIndex = 33
        UltraToolTipInfo2.ToolTipText = "Enter First Label Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFirstBarCode, UltraToolTipInfo2)
        '
        'UltraLabel1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(81, 42)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(128, 23)
        Me.UltraLabel1.TabIndex = 32
        Me.UltraLabel1.Text = "First Label Number:"
        '
        'txtNoOfLabels
        '
        Me.txtNoOfLabels.Location = New System.Drawing.Point(215, 76)
        Me.txtNoOfLabels.MaskInput = "nnnn"
        Me.txtNoOfLabels.Name = "txtNoOfLabels"
        Me.txtNoOfLabels.Size = New System.Drawing.Size(60, 21)
        Me.txtNoOfLabels.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtNoOfLabels.TabIndex = 35
        UltraToolTipInfo1.ToolTipText = "Enter the Total number of Labels"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNoOfLabels, UltraToolTipInfo1)
        '
        'UltraLabel2
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance1
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(81, 80)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(128, 23)
        Me.UltraLabel2.TabIndex = 34
        Me.UltraLabel2.Text = "Number of Labels:"
        '
        'chkPrintSpecific
        '
        Me.chkPrintSpecific.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintSpecific.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkPrintSpecific.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintSpecific.Location = New System.Drawing.Point(95, 130)
        Me.chkPrintSpecific.Name = "chkPrintSpecific"
        Me.chkPrintSpecific.Size = New System.Drawing.Size(133, 24)
        Me.chkPrintSpecific.TabIndex = 60
        Me.chkPrintSpecific.Text = "Print Specific Barcode"
        UltraToolTipInfo3.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the l" &
    "ist.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPrintSpecific, UltraToolTipInfo3)
        '
        'lblSpecificLabelNumbers
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblSpecificLabelNumbers.Appearance = Appearance4
        Me.lblSpecificLabelNumbers.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSpecificLabelNumbers.Location = New System.Drawing.Point(81, 166)
        Me.lblSpecificLabelNumbers.Name = "lblSpecificLabelNumbers"
        Me.lblSpecificLabelNumbers.Size = New System.Drawing.Size(128, 23)
        Me.lblSpecificLabelNumbers.TabIndex = 61
        Me.lblSpecificLabelNumbers.Text = "Specific Label Numbers"
        Me.lblSpecificLabelNumbers.Visible = False
        '
        'txtSpecificLabels
        '
        Me.txtSpecificLabels.Location = New System.Drawing.Point(215, 162)
        Me.txtSpecificLabels.Name = "txtSpecificLabels"
        Me.txtSpecificLabels.Size = New System.Drawing.Size(175, 21)
        Me.txtSpecificLabels.TabIndex = 62
        Me.txtSpecificLabels.Visible = False
        '
        'lblInstructions
        '
        Appearance5.TextHAlignAsString = "Center"
        Me.lblInstructions.Appearance = Appearance5
        Me.lblInstructions.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInstructions.Location = New System.Drawing.Point(103, 202)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(266, 63)
        Me.lblInstructions.TabIndex = 63
        Me.lblInstructions.Text = "Seperate label numbers with commas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and use dashes " &
    "for consecutive numbers." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e.g. 1, 3, 5-10, 15"
        Me.lblInstructions.Visible = False
        '
        'frmPrintResourceBarCodeLabels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(496, 474)
        Me.Name = "frmPrintResourceBarCodeLabels"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Resource Bar Codes"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNoOfLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpecificLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtFirstBarCode As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNoOfLabels As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSpecificLabelNumbers As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkPrintSpecific As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtSpecificLabels As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblInstructions As Infragistics.Win.Misc.UltraLabel
End Class
