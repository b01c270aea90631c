<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixScheduleDiaryGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.dgDiary = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsDiaryVenue = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddTaskResult = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        CType(Me.dgDiary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDiaryVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddTaskResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgDiary
        '
        Me.dgDiary.DataSource = Me.bsDiaryVenue
        Me.dgDiary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDiary.Location = New System.Drawing.Point(0, 0)
        Me.dgDiary.Name = "dgDiary"
        Me.dgDiary.Size = New System.Drawing.Size(916, 255)
        Me.dgDiary.TabIndex = 0
        '
        'bsDiaryVenue
        '
        Me.bsDiaryVenue.DataSource = GetType(Tortenix.DataObject.Models.tblDiaryVenue)
        '
        'ddTaskResult
        '
        Me.ddTaskResult.Name = "ddTaskResult"
        Me.ddTaskResult.Visible = False
        '
        'TortenixScheduleDiaryGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgDiary)
        Me.Controls.Add(Me.ddTaskResult)
        Me.Name = "TortenixScheduleDiaryGrid"
        Me.Size = New System.Drawing.Size(916, 255)
        CType(Me.dgDiary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDiaryVenue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddTaskResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgDiary As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsDiaryVenue As System.Windows.Forms.BindingSource
    Friend WithEvents ddTaskResult As Infragistics.Win.UltraWinGrid.UltraDropDown

End Class
