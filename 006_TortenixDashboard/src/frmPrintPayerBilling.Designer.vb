<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPayerBilling
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.chkIncludePrevInv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeItemsPaidBySubscription = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroupMembership = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSponsorship = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSubscriptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkResourceHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkEvents = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePrevInv)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeItemsPaidBySubscription)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkGroupMembership)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSponsorship)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSubscriptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkResourceHire)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkEvents)
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.Location = New System.Drawing.Point(25, 20)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.Size = New System.Drawing.Size(460, 120)
        Me.TortenixBillingType1.TabIndex = 0
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        '
        'chkIncludePrevInv
        '
        Me.chkIncludePrevInv.Location = New System.Drawing.Point(30, 150)
        Me.chkIncludePrevInv.Name = "chkIncludePrevInv"
        Me.chkIncludePrevInv.Size = New System.Drawing.Size(220, 20)
        Me.chkIncludePrevInv.TabIndex = 1
        Me.chkIncludePrevInv.Text = "Include items previously invoiced"
        '
        'chkIncludeItemsPaidBySubscription
        '
        Me.chkIncludeItemsPaidBySubscription.Location = New System.Drawing.Point(260, 150)
        Me.chkIncludeItemsPaidBySubscription.Name = "chkIncludeItemsPaidBySubscription"
        Me.chkIncludeItemsPaidBySubscription.Size = New System.Drawing.Size(240, 20)
        Me.chkIncludeItemsPaidBySubscription.TabIndex = 2
        Me.chkIncludeItemsPaidBySubscription.Text = "Include items paid by subscription"
        '
        'chkSchool
        '
        Me.chkSchool.Location = New System.Drawing.Point(30, 180)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(150, 20)
        Me.chkSchool.TabIndex = 3
        Me.chkSchool.Text = "School tuition"
        Me.chkSchool.Checked = True
        '
        'chkCentre
        '
        Me.chkCentre.Location = New System.Drawing.Point(190, 180)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(150, 20)
        Me.chkCentre.TabIndex = 4
        Me.chkCentre.Text = "Centre tuition"
        Me.chkCentre.Checked = True
        '
        'chkGroupMembership
        '
        Me.chkGroupMembership.Location = New System.Drawing.Point(350, 180)
        Me.chkGroupMembership.Name = "chkGroupMembership"
        Me.chkGroupMembership.Size = New System.Drawing.Size(150, 20)
        Me.chkGroupMembership.TabIndex = 5
        Me.chkGroupMembership.Text = "Group membership"
        Me.chkGroupMembership.Checked = True
        '
        'chkSponsorship
        '
        Me.chkSponsorship.Location = New System.Drawing.Point(30, 206)
        Me.chkSponsorship.Name = "chkSponsorship"
        Me.chkSponsorship.Size = New System.Drawing.Size(150, 20)
        Me.chkSponsorship.TabIndex = 6
        Me.chkSponsorship.Text = "Sponsorship"
        Me.chkSponsorship.Checked = True
        '
        'chkSubscriptions
        '
        Me.chkSubscriptions.Location = New System.Drawing.Point(190, 206)
        Me.chkSubscriptions.Name = "chkSubscriptions"
        Me.chkSubscriptions.Size = New System.Drawing.Size(150, 20)
        Me.chkSubscriptions.TabIndex = 7
        Me.chkSubscriptions.Text = "Subscriptions"
        Me.chkSubscriptions.Checked = True
        '
        'chkResourceHire
        '
        Me.chkResourceHire.Location = New System.Drawing.Point(350, 206)
        Me.chkResourceHire.Name = "chkResourceHire"
        Me.chkResourceHire.Size = New System.Drawing.Size(150, 20)
        Me.chkResourceHire.TabIndex = 8
        Me.chkResourceHire.Text = "Resource hire"
        Me.chkResourceHire.Checked = True
        '
        'chkEvents
        '
        Me.chkEvents.Location = New System.Drawing.Point(30, 232)
        Me.chkEvents.Name = "chkEvents"
        Me.chkEvents.Size = New System.Drawing.Size(150, 20)
        Me.chkEvents.TabIndex = 9
        Me.chkEvents.Text = "Events"
        Me.chkEvents.Checked = True
        '
        'frmPrintPayerBilling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 420)
        Me.Name = "frmPrintPayerBilling"
        Me.Text = "Print Payer Billing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents chkIncludePrevInv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeItemsPaidBySubscription As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCentre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkGroupMembership As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSponsorship As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSubscriptions As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkResourceHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEvents As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
