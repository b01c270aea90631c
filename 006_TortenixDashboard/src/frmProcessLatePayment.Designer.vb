<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessLatePayment
    Inherits Tortenix.Dashboard.frmProcessBase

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
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.dtpProcessDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpProcessDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpProcessDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(854, 236)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.Label1, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.dtpProcessDate, 0)
        '
        'Label1
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance1
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(22, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Process Date:"
        '
        'dtpProcessDate
        '
        Me.dtpProcessDate.Location = New System.Drawing.Point(122, 36)
        Me.dtpProcessDate.Name = "dtpProcessDate"
        Me.dtpProcessDate.Size = New System.Drawing.Size(102, 21)
        Me.dtpProcessDate.TabIndex = 33
        '
        'frmProcessLatePayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(870, 404)
        Me.Name = "frmProcessLatePayment"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Process Late Payment Charges"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpProcessDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtpProcessDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
