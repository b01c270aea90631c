<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilReportReview
    Inherits CoreV4.frmReadOnlyBase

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
        Me.TortenixPupilReportReview1 = New Tortenix.Dashboard.TortenixPupilReportReview()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixPupilReportReview1)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(792, 356)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'TortenixPupilReportReview1
        '
        Me.TortenixPupilReportReview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilReportReview1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilReportReview1.Name = "TortenixPupilReportReview1"
        Me.TortenixPupilReportReview1.Size = New System.Drawing.Size(792, 356)
        Me.TortenixPupilReportReview1.TabIndex = 0
        '
        'frmPupilReportReview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 538)
        Me.Name = "frmPupilReportReview"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Review Pupil Reports"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixPupilReportReview1 As TortenixPupilReportReview
End Class
