<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParameterEvent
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
        Me.chkUseEventType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseEventLevel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseEventCategory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseEventPeriod = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseEventInterestSource = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowPastEvents = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAllocatePlacesToAccess = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblDefaultBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDefaultBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkUseEventType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkUseEventLevel)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkUseEventCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkUseEventPeriod)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkUseEventInterestSource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkShowPastEvents)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAllocatePlacesToAccess)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDefaultBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDefaultBillingType)
        '
        'chkUseEventType
        '
        Me.chkUseEventType.Location = New System.Drawing.Point(24, 20)
        Me.chkUseEventType.Name = "chkUseEventType"
        Me.chkUseEventType.Size = New System.Drawing.Size(300, 20)
        Me.chkUseEventType.TabIndex = 0
        Me.chkUseEventType.Text = "Use event types"
        '
        'chkUseEventLevel
        '
        Me.chkUseEventLevel.Location = New System.Drawing.Point(24, 46)
        Me.chkUseEventLevel.Name = "chkUseEventLevel"
        Me.chkUseEventLevel.Size = New System.Drawing.Size(300, 20)
        Me.chkUseEventLevel.TabIndex = 1
        Me.chkUseEventLevel.Text = "Use event levels"
        '
        'chkUseEventCategory
        '
        Me.chkUseEventCategory.Location = New System.Drawing.Point(24, 72)
        Me.chkUseEventCategory.Name = "chkUseEventCategory"
        Me.chkUseEventCategory.Size = New System.Drawing.Size(300, 20)
        Me.chkUseEventCategory.TabIndex = 2
        Me.chkUseEventCategory.Text = "Use event categories"
        '
        'chkUseEventPeriod
        '
        Me.chkUseEventPeriod.Location = New System.Drawing.Point(24, 98)
        Me.chkUseEventPeriod.Name = "chkUseEventPeriod"
        Me.chkUseEventPeriod.Size = New System.Drawing.Size(300, 20)
        Me.chkUseEventPeriod.TabIndex = 3
        Me.chkUseEventPeriod.Text = "Use event periods"
        '
        'chkUseEventInterestSource
        '
        Me.chkUseEventInterestSource.Location = New System.Drawing.Point(24, 124)
        Me.chkUseEventInterestSource.Name = "chkUseEventInterestSource"
        Me.chkUseEventInterestSource.Size = New System.Drawing.Size(300, 20)
        Me.chkUseEventInterestSource.TabIndex = 4
        Me.chkUseEventInterestSource.Text = "Use event interest sources"
        '
        'chkShowPastEvents
        '
        Me.chkShowPastEvents.Location = New System.Drawing.Point(24, 150)
        Me.chkShowPastEvents.Name = "chkShowPastEvents"
        Me.chkShowPastEvents.Size = New System.Drawing.Size(300, 20)
        Me.chkShowPastEvents.TabIndex = 5
        Me.chkShowPastEvents.Text = "Show past events"
        '
        'chkAllocatePlacesToAccess
        '
        Me.chkAllocatePlacesToAccess.Location = New System.Drawing.Point(24, 176)
        Me.chkAllocatePlacesToAccess.Name = "chkAllocatePlacesToAccess"
        Me.chkAllocatePlacesToAccess.Size = New System.Drawing.Size(300, 20)
        Me.chkAllocatePlacesToAccess.TabIndex = 6
        Me.chkAllocatePlacesToAccess.Text = "Allocate places to access"
        '
        'lblDefaultBillingType
        '
        Me.lblDefaultBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDefaultBillingType.Location = New System.Drawing.Point(24, 212)
        Me.lblDefaultBillingType.Name = "lblDefaultBillingType"
        Me.lblDefaultBillingType.Size = New System.Drawing.Size(130, 23)
        Me.lblDefaultBillingType.TabIndex = 7
        Me.lblDefaultBillingType.Text = "Default billing type"
        '
        'cbxDefaultBillingType
        '
        Me.cbxDefaultBillingType.Location = New System.Drawing.Point(160, 208)
        Me.cbxDefaultBillingType.Name = "cbxDefaultBillingType"
        Me.cbxDefaultBillingType.Size = New System.Drawing.Size(260, 21)
        Me.cbxDefaultBillingType.TabIndex = 8
        '
        'frmParameterEvent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Name = "frmParameterEvent"
        Me.Text = "Event Parameters"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkUseEventType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkUseEventLevel As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkUseEventCategory As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkUseEventPeriod As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkUseEventInterestSource As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkShowPastEvents As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAllocatePlacesToAccess As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblDefaultBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDefaultBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
