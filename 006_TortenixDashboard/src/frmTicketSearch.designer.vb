<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTicketSearch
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.optSearchType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblSearch = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSearchText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        CType(Me.optSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearchText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optSearchType
        '
        Me.optSearchType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSearchType.CheckedIndex = 0
        ValueListItem1.DataValue = "N"
        ValueListItem1.DisplayText = "Ticket Number"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Issue Summary"
        Me.optSearchType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optSearchType.ItemSpacingVertical = 8
        Me.optSearchType.Location = New System.Drawing.Point(22, 36)
        Me.optSearchType.Name = "optSearchType"
        Me.optSearchType.Size = New System.Drawing.Size(118, 87)
        Me.optSearchType.TabIndex = 0
        Me.optSearchType.Text = "Ticket Number"
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(22, 17)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(100, 23)
        Me.lblSearch.TabIndex = 1
        Me.lblSearch.Text = "Search By"
        '
        'txtSearchText
        '
        Me.txtSearchText.Location = New System.Drawing.Point(22, 141)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(235, 21)
        Me.txtSearchText.TabIndex = 2
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(182, 176)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Search"
        '
        'frmTicketSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(269, 211)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.txtSearchText)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.optSearchType)
        Me.Name = "frmTicketSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search"
        CType(Me.optSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearchText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optSearchType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblSearch As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSearchText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
End Class
