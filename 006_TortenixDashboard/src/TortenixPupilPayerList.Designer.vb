<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TortenixPupilPayerList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoPupilPayer", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Classification")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentFor")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RowCollectionState")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RowState")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OriginalRowState")
        Me.dgPayers = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilPayer = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.dgPayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilPayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgPayers
        '
        Me.dgPayers.DataSource = Me.bsPupilPayer
        Me.dgPayers.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Payment For"
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn4.Header.Caption = "Name"
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Width = 310
        UltraGridColumn5.Header.VisiblePosition = 3
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7})
        Me.dgPayers.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgPayers.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgPayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPayers.Location = New System.Drawing.Point(0, 0)
        Me.dgPayers.Name = "dgPayers"
        Me.dgPayers.Size = New System.Drawing.Size(720, 180)
        Me.dgPayers.TabIndex = 1
        '
        'bsPupilPayer
        '
        Me.bsPupilPayer.DataSource = GetType(Global.Tortenix.DataObject.dtoPupilPayer)
        '
        'TortenixPupilPayerList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgPayers)
        Me.Name = "TortenixPupilPayerList"
        Me.Size = New System.Drawing.Size(720, 180)
        CType(Me.dgPayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilPayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgPayers As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsPupilPayer As BindingSource
End Class
