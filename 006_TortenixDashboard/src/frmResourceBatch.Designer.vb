<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceBatch
    Inherits frmProcessBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblResourceType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblQuantity = New Infragistics.Win.Misc.UltraLabel()
        Me.numQuantity = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblMake = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMake = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblModel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtModel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblRefIDPrefix = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRefIDPrefix = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFirstNo = New Infragistics.Win.Misc.UltraLabel()
        Me.numFirstNo = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblPurchaseDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpPurchaseDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpPurchaseDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPurchaseDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numFirstNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFirstNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRefIDPrefix)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRefIDPrefix)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtModel)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblModel)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtMake)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblMake)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numQuantity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblQuantity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblResourceType)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(520, 250)
        '
        'lblResourceType
        '
        Me.lblResourceType.Location = New System.Drawing.Point(20, 20)
        Me.lblResourceType.Size = New System.Drawing.Size(115, 21)
        Me.lblResourceType.Name = "lblResourceType"
        Me.lblResourceType.TabIndex = 0
        Me.lblResourceType.Text = "Resource Type"
        '
        'cbxResourceType
        '
        Me.cbxResourceType.Location = New System.Drawing.Point(140, 20)
        Me.cbxResourceType.Size = New System.Drawing.Size(300, 21)
        Me.cbxResourceType.Name = "cbxResourceType"
        Me.cbxResourceType.TabIndex = 1
        '
        'lblQuantity
        '
        Me.lblQuantity.Location = New System.Drawing.Point(20, 47)
        Me.lblQuantity.Size = New System.Drawing.Size(115, 21)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.TabIndex = 2
        Me.lblQuantity.Text = "Number To Create"
        '
        'numQuantity
        '
        Me.numQuantity.Location = New System.Drawing.Point(140, 47)
        Me.numQuantity.Size = New System.Drawing.Size(80, 21)
        Me.numQuantity.Name = "numQuantity"
        Me.numQuantity.TabIndex = 3
        '
        'lblMake
        '
        Me.lblMake.Location = New System.Drawing.Point(20, 74)
        Me.lblMake.Size = New System.Drawing.Size(115, 21)
        Me.lblMake.Name = "lblMake"
        Me.lblMake.TabIndex = 4
        Me.lblMake.Text = "Make"
        '
        'txtMake
        '
        Me.txtMake.Location = New System.Drawing.Point(140, 74)
        Me.txtMake.Size = New System.Drawing.Size(300, 21)
        Me.txtMake.Name = "txtMake"
        Me.txtMake.TabIndex = 5
        '
        'lblModel
        '
        Me.lblModel.Location = New System.Drawing.Point(20, 101)
        Me.lblModel.Size = New System.Drawing.Size(115, 21)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.TabIndex = 6
        Me.lblModel.Text = "Model"
        '
        'txtModel
        '
        Me.txtModel.Location = New System.Drawing.Point(140, 101)
        Me.txtModel.Size = New System.Drawing.Size(300, 21)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.TabIndex = 7
        '
        'lblRefIDPrefix
        '
        Me.lblRefIDPrefix.Location = New System.Drawing.Point(20, 128)
        Me.lblRefIDPrefix.Size = New System.Drawing.Size(115, 21)
        Me.lblRefIDPrefix.Name = "lblRefIDPrefix"
        Me.lblRefIDPrefix.TabIndex = 8
        Me.lblRefIDPrefix.Text = "Ref ID Prefix"
        '
        'txtRefIDPrefix
        '
        Me.txtRefIDPrefix.Location = New System.Drawing.Point(140, 128)
        Me.txtRefIDPrefix.Size = New System.Drawing.Size(120, 21)
        Me.txtRefIDPrefix.Name = "txtRefIDPrefix"
        Me.txtRefIDPrefix.TabIndex = 9
        '
        'lblFirstNo
        '
        Me.lblFirstNo.Location = New System.Drawing.Point(20, 155)
        Me.lblFirstNo.Size = New System.Drawing.Size(115, 21)
        Me.lblFirstNo.Name = "lblFirstNo"
        Me.lblFirstNo.TabIndex = 10
        Me.lblFirstNo.Text = "First Number"
        '
        'numFirstNo
        '
        Me.numFirstNo.Location = New System.Drawing.Point(140, 155)
        Me.numFirstNo.Size = New System.Drawing.Size(80, 21)
        Me.numFirstNo.Name = "numFirstNo"
        Me.numFirstNo.TabIndex = 11
        '
        'lblPurchaseDate
        '
        Me.lblPurchaseDate.Location = New System.Drawing.Point(20, 182)
        Me.lblPurchaseDate.Size = New System.Drawing.Size(115, 21)
        Me.lblPurchaseDate.Name = "lblPurchaseDate"
        Me.lblPurchaseDate.TabIndex = 12
        Me.lblPurchaseDate.Text = "Purchase Date"
        '
        'dtpPurchaseDate
        '
        Me.dtpPurchaseDate.Location = New System.Drawing.Point(140, 182)
        Me.dtpPurchaseDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpPurchaseDate.Name = "dtpPurchaseDate"
        Me.dtpPurchaseDate.TabIndex = 13
        '
        'frmResourceBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(520, 340)
        Me.Name = "frmResourceBatch"
        Me.Text = "Resource Batch"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblResourceType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxResourceType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblQuantity As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numQuantity As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblMake As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMake As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblModel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtModel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRefIDPrefix As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRefIDPrefix As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFirstNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numFirstNo As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblPurchaseDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpPurchaseDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
