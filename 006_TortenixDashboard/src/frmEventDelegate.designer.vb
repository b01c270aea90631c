<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventDelegate
    Inherits Tortenix.Dashboard.frmInputBase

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventDelegate))
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilAddress)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(465, 216)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtPayerAddress
        '
        Appearance1.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPayerAddress.Appearance = Appearance1
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPayerAddress.Location = New System.Drawing.Point(14, 48)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Payer's name and address."
        UltraToolTipInfo5.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo5)
        '
        'txtPayerName
        '
        Appearance2.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPayerName.Appearance = Appearance2
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPayerName.Location = New System.Drawing.Point(14, 28)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Payer's name and address."
        UltraToolTipInfo4.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo4)
        '
        'txtPupilAddress
        '
        Appearance3.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPupilAddress.Appearance = Appearance3
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPupilAddress.Location = New System.Drawing.Point(17, 65)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 21
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo3.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo3)
        '
        'txtPupilName
        '
        Appearance4.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPupilName.Appearance = Appearance4
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.txtPupilName.Location = New System.Drawing.Point(17, 45)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 20
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo2.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo2.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo2)
        '
        'pnlPayer
        '
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(223, 17)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(211, 148)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 131
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(13, 5)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 133
        Me.btnFindPayer.Text = "Find Payer..."
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(17, 22)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 132
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        UltraToolTipInfo1.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo1)
        '
        'frmEventDelegate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(465, 405)
        Me.Name = "frmEventDelegate"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "New Event Delegate"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
End Class
