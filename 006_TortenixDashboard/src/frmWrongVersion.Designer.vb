<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWrongVersion
    Inherits Tortenix.CoreV4.frmBase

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

    Friend WithEvents lblUpdate As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraLabel1Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWrongVersion))
        Me.lblUpdate = New Infragistics.Win.Misc.UltraLabel()
        Me.btnUpdate = New Infragistics.Win.Misc.UltraButton()
        Me.PBCheckForUpdates = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.lblStage = New Infragistics.Win.Misc.UltraLabel()
        Me.btnRetry = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'lblUpdate
        '
        UltraLabel1Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Appearance = UltraLabel1Appearance
        Me.lblUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblUpdate.Location = New System.Drawing.Point(30, 21)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(475, 134)
        Me.lblUpdate.TabIndex = 0
        Me.lblUpdate.Text = "The database you are connected requires a few changes to your system.   Please wa" & _
    "it while the system performs this operation."
        '
        'btnUpdate
        '
        Me.btnUpdate.Enabled = False
        Me.btnUpdate.Location = New System.Drawing.Point(430, 205)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "Close"
        '
        'PBCheckForUpdates
        '
        Me.PBCheckForUpdates.Location = New System.Drawing.Point(30, 207)
        Me.PBCheckForUpdates.Name = "PBCheckForUpdates"
        Me.PBCheckForUpdates.Size = New System.Drawing.Size(289, 18)
        Me.PBCheckForUpdates.TabIndex = 20
        Me.PBCheckForUpdates.Text = "[RemainingFormatted]"
        Me.PBCheckForUpdates.TextVisible = False
        '
        'lblStage
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.TextVAlignAsString = "Bottom"
        Me.lblStage.Appearance = Appearance1
        Me.lblStage.Location = New System.Drawing.Point(30, 138)
        Me.lblStage.Name = "lblStage"
        Me.lblStage.Size = New System.Drawing.Size(475, 63)
        Me.lblStage.TabIndex = 22
        Me.lblStage.Text = "Reconfiguring"
        '
        'btnRetry
        '
        Me.btnRetry.Location = New System.Drawing.Point(336, 205)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(75, 23)
        Me.btnRetry.TabIndex = 23
        Me.btnRetry.Text = "Abort"
        '
        'frmWrongVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 255)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.lblStage)
        Me.Controls.Add(Me.PBCheckForUpdates)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.lblUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWrongVersion"
        Me.Text = "System Reconfiguration Required"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUpdate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PBCheckForUpdates As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblStage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnRetry As Infragistics.Win.Misc.UltraButton
End Class
