<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterNewDebtorAccountNo
    Inherits Tortenix.Dashboard.frmSingleBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblInstruction = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPayerName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAccountNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPayerName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInstruction)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(352, 162)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblInstruction
        '
        Me.lblInstruction.Location = New System.Drawing.Point(31, 25)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(297, 54)
        Me.lblInstruction.TabIndex = 0
        Me.lblInstruction.Text = "Please enter the Account Number for the below payer. If you do not know the Accou" & _
    "nt Number, please leave it blank and select ""Save and Close""."
        '
        'lblPayerName
        '
        Me.lblPayerName.Location = New System.Drawing.Point(134, 85)
        Me.lblPayerName.Name = "lblPayerName"
        Me.lblPayerName.Size = New System.Drawing.Size(155, 23)
        Me.lblPayerName.TabIndex = 1
        Me.lblPayerName.Text = "txtPayerName"
        '
        'lblName
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance1
        Me.lblName.Location = New System.Drawing.Point(37, 85)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(91, 25)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Name :"
        '
        'lblAccountNo
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblAccountNo.Appearance = Appearance5
        Me.lblAccountNo.Location = New System.Drawing.Point(31, 116)
        Me.lblAccountNo.Name = "lblAccountNo"
        Me.lblAccountNo.Size = New System.Drawing.Size(97, 21)
        Me.lblAccountNo.TabIndex = 3
        Me.lblAccountNo.Text = "Account Number :"
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(134, 112)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(155, 21)
        Me.txtAccountNo.TabIndex = 4
        '
        'frmEnterNewDebtorAccountNo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 351)
        Me.Name = "frmEnterNewDebtorAccountNo"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Enter Account No"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPayerName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInstruction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAccountNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
