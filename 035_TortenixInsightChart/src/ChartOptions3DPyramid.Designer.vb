<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartOptions3DPyramid
    Inherits System.Windows.Forms.UserControl

    'UserControl 은(는) Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkShowLegend = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'chkShowLegend
        '
        Me.chkShowLegend.Location = New System.Drawing.Point(21, 45)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(120, 20)
        Me.chkShowLegend.TabIndex = 40
        Me.chkShowLegend.Text = "Show Legend"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(15, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(239, 23)
        Me.lblTitle.TabIndex = 37
        Me.lblTitle.Text = "3D Pyramid Chart Options"
        '
        'ChartOptions3DPyramid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkShowLegend)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "ChartOptions3DPyramid"
        Me.Size = New System.Drawing.Size(326, 380)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkShowLegend As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Protected Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel

End Class
