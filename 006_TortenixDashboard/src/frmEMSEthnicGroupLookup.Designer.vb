<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEMSEthnicGroupLookup
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtEMSCode As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Central Ethnic Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Central Ethnic Code", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtEMSCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMSCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtEMSCode
        '
        Me.txtEMSCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEMSCode.Location = New System.Drawing.Point(148, 64)
        Me.txtEMSCode.MaxLength = 20
        Me.txtEMSCode.Name = "txtEMSCode"
        Me.txtEMSCode.Size = New System.Drawing.Size(56, 21)
        Me.txtEMSCode.TabIndex = 33
        UltraToolTipInfo2.ToolTipTextFormatted = "Enter the central ethic <br/>code that you want to <br/>look up."
        UltraToolTipInfo2.ToolTipTitle = "Central Ethnic Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEMSCode, UltraToolTipInfo2)
        '
        'Label1
        '
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(26, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 24)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Central Ethnic Code"
        UltraToolTipInfo1.ToolTipTextFormatted = "Enter the central ethic <br/>code that you want to <br/>look up."
        UltraToolTipInfo1.ToolTipTitle = "Central Ethnic Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo1)
        '
        'Label2
        '
        Me.Label2.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(24, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(264, 24)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Enter the central ethnic code and click OK"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(136, 120)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 36
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(232, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 37
        Me.btnCancel.Text = "Cancel"
        '
        'frmEMSEthnicGroupLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(328, 150)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtEMSCode)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmEMSEthnicGroupLookup"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Central Ethnic Group Lookup"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMSCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
