<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGiftAidExport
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
        Me.bwProcess = New System.ComponentModel.BackgroundWorker()
        Me.chkGroupMembershipOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblInvoiceDates = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpInvoiceFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblInvoiceAnd = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpInvoiceTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblRegisteredDates = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpRegisteredFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblRegisteredAnd = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpRegisteredTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblOutputFile = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOutputFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkGroupMembershipOnly)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceDates)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpInvoiceFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceAnd)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpInvoiceTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRegisteredDates)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpRegisteredFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRegisteredAnd)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpRegisteredTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblOutputFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOutputFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnBrowse)
        '
        'bwProcess
        '
        Me.bwProcess.WorkerReportsProgress = True
        '
        'chkGroupMembershipOnly
        '
        Me.chkGroupMembershipOnly.Location = New System.Drawing.Point(28, 16)
        Me.chkGroupMembershipOnly.Name = "chkGroupMembershipOnly"
        Me.chkGroupMembershipOnly.Size = New System.Drawing.Size(360, 20)
        Me.chkGroupMembershipOnly.TabIndex = 0
        Me.chkGroupMembershipOnly.Text = "Group membership invoices only"
        '
        'lblInvoiceDates
        '
        Me.lblInvoiceDates.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceDates.Location = New System.Drawing.Point(28, 52)
        Me.lblInvoiceDates.Name = "lblInvoiceDates"
        Me.lblInvoiceDates.Size = New System.Drawing.Size(170, 23)
        Me.lblInvoiceDates.TabIndex = 1
        Me.lblInvoiceDates.Text = "Invoices dated between"
        '
        'dtpInvoiceFrom
        '
        Me.dtpInvoiceFrom.Location = New System.Drawing.Point(206, 48)
        Me.dtpInvoiceFrom.Name = "dtpInvoiceFrom"
        Me.dtpInvoiceFrom.Size = New System.Drawing.Size(100, 21)
        Me.dtpInvoiceFrom.TabIndex = 2
        '
        'lblInvoiceAnd
        '
        Me.lblInvoiceAnd.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceAnd.Location = New System.Drawing.Point(314, 52)
        Me.lblInvoiceAnd.Name = "lblInvoiceAnd"
        Me.lblInvoiceAnd.Size = New System.Drawing.Size(30, 23)
        Me.lblInvoiceAnd.TabIndex = 3
        Me.lblInvoiceAnd.Text = "and"
        '
        'dtpInvoiceTo
        '
        Me.dtpInvoiceTo.Location = New System.Drawing.Point(350, 48)
        Me.dtpInvoiceTo.Name = "dtpInvoiceTo"
        Me.dtpInvoiceTo.Size = New System.Drawing.Size(100, 21)
        Me.dtpInvoiceTo.TabIndex = 4
        '
        'lblRegisteredDates
        '
        Me.lblRegisteredDates.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRegisteredDates.Location = New System.Drawing.Point(28, 84)
        Me.lblRegisteredDates.Name = "lblRegisteredDates"
        Me.lblRegisteredDates.Size = New System.Drawing.Size(170, 23)
        Me.lblRegisteredDates.TabIndex = 5
        Me.lblRegisteredDates.Text = "Gift aid registered between"
        '
        'dtpRegisteredFrom
        '
        Me.dtpRegisteredFrom.Location = New System.Drawing.Point(206, 80)
        Me.dtpRegisteredFrom.Name = "dtpRegisteredFrom"
        Me.dtpRegisteredFrom.Size = New System.Drawing.Size(100, 21)
        Me.dtpRegisteredFrom.TabIndex = 6
        '
        'lblRegisteredAnd
        '
        Me.lblRegisteredAnd.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRegisteredAnd.Location = New System.Drawing.Point(314, 84)
        Me.lblRegisteredAnd.Name = "lblRegisteredAnd"
        Me.lblRegisteredAnd.Size = New System.Drawing.Size(30, 23)
        Me.lblRegisteredAnd.TabIndex = 7
        Me.lblRegisteredAnd.Text = "and"
        '
        'dtpRegisteredTo
        '
        Me.dtpRegisteredTo.Location = New System.Drawing.Point(350, 80)
        Me.dtpRegisteredTo.Name = "dtpRegisteredTo"
        Me.dtpRegisteredTo.Size = New System.Drawing.Size(100, 21)
        Me.dtpRegisteredTo.TabIndex = 8
        '
        'lblOutputFile
        '
        Me.lblOutputFile.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblOutputFile.Location = New System.Drawing.Point(28, 120)
        Me.lblOutputFile.Name = "lblOutputFile"
        Me.lblOutputFile.Size = New System.Drawing.Size(170, 23)
        Me.lblOutputFile.TabIndex = 9
        Me.lblOutputFile.Text = "Output file"
        '
        'txtOutputFile
        '
        Me.txtOutputFile.Location = New System.Drawing.Point(206, 116)
        Me.txtOutputFile.Name = "txtOutputFile"
        Me.txtOutputFile.Size = New System.Drawing.Size(210, 21)
        Me.txtOutputFile.TabIndex = 10
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(422, 115)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 11
        Me.btnBrowse.Text = "..."
        '
        'frmGiftAidExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 403)
        Me.Name = "frmGiftAidExport"
        Me.Text = "Gift Aid Export"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bwProcess As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkGroupMembershipOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblInvoiceDates As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpInvoiceFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblInvoiceAnd As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpInvoiceTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblRegisteredDates As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpRegisteredFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblRegisteredAnd As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpRegisteredTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblOutputFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOutputFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
End Class
