<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportInternalSchoolBill
    Inherits Tortenix.Dashboard.frmProcessBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.components = New System.ComponentModel.Container
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblInternalBilling", -1)
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AreaDsc")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodDsc")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingTypeDsc")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactTelNo")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DfENumber")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinancialCode")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PostCode")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolTypeDsc")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeShortDsc")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodValue")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransID")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransDate")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ExportDate")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransValue")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Header")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblInternalBillingLines")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBillings")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilBillingPeriods")
        Dim UltraGridColumn41_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn42_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Me.bsInternalBilling = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.optExport = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblExported = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxExportDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblExport = New Infragistics.Win.Misc.UltraLabel()
        Me.dgInternalBilling = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInternalBilling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.optExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxExportDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgInternalBilling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(483, 178)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 342)
        Me.StatusBar.Size = New System.Drawing.Size(483, 25)
        '
        'bsInternalBilling
        '
        Me.bsInternalBilling.DataSource = GetType(Tortenix.DataObject.Models.tblInternalBilling)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.optExport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblExported)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxExportDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblExport)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgInternalBilling)
        Me.SplitContainer1.Size = New System.Drawing.Size(483, 178)
        Me.SplitContainer1.SplitterDistance = 67
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 7
        '
        'optExport
        '
        Me.optExport.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optExport.CheckedIndex = 0
        ValueListItem1.DataValue = "N"c
        ValueListItem1.DisplayText = "New Internal Billing"
        ValueListItem2.DataValue = "E"c
        ValueListItem2.DisplayText = "Previously Exported Internal Billing"
        Me.optExport.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optExport.ItemSpacingHorizontal = 8
        Me.optExport.ItemSpacingVertical = 8
        Me.optExport.Location = New System.Drawing.Point(72, 6)
        Me.optExport.Name = "optExport"
        Me.optExport.Size = New System.Drawing.Size(209, 53)
        Me.optExport.TabIndex = 2
        Me.optExport.Text = "New Internal Billing"
        '
        'lblExported
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblExported.Appearance = Appearance1
        Me.lblExported.Location = New System.Drawing.Point(287, 33)
        Me.lblExported.Name = "lblExported"
        Me.lblExported.Size = New System.Drawing.Size(64, 17)
        Me.lblExported.TabIndex = 5
        Me.lblExported.Text = "Exported:"
        Me.lblExported.Visible = False
        '
        'cbxExportDate
        '
        Me.cbxExportDate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxExportDate.LimitToList = True
        Me.cbxExportDate.Location = New System.Drawing.Point(361, 28)
        Me.cbxExportDate.Name = "cbxExportDate"
        Me.cbxExportDate.Size = New System.Drawing.Size(100, 22)
        Me.cbxExportDate.TabIndex = 4
        Me.cbxExportDate.Visible = False
        '
        'lblExport
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblExport.Appearance = Appearance2
        Me.lblExport.Location = New System.Drawing.Point(12, 10)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(48, 16)
        Me.lblExport.TabIndex = 3
        Me.lblExport.Text = "Export:"
        '
        'dgInternalBilling
        '
        Me.dgInternalBilling.DataSource = Me.bsInternalBilling
        UltraGridColumn46.Header.Caption = "Address Line 1"
        UltraGridColumn46.Header.VisiblePosition = 4
        UltraGridColumn47.Header.Caption = "Address Line 2"
        UltraGridColumn47.Header.VisiblePosition = 5
        UltraGridColumn48.Header.Caption = "Area"
        UltraGridColumn48.Header.VisiblePosition = 11
        UltraGridColumn49.Header.Caption = "Billing Period"
        UltraGridColumn49.Header.VisiblePosition = 13
        UltraGridColumn50.Header.Caption = "Billing Type"
        UltraGridColumn50.Header.VisiblePosition = 15
        UltraGridColumn51.Header.Caption = "Contact Tel No"
        UltraGridColumn51.Header.VisiblePosition = 8
        UltraGridColumn52.Header.VisiblePosition = 6
        UltraGridColumn53.Header.Caption = "DfE Number"
        UltraGridColumn53.Header.VisiblePosition = 9
        UltraGridColumn54.Header.Caption = "Financial Code"
        UltraGridColumn54.Header.VisiblePosition = 10
        UltraGridColumn55.Header.VisiblePosition = 3
        UltraGridColumn56.Header.Caption = "Post Code"
        UltraGridColumn56.Header.VisiblePosition = 7
        UltraGridColumn57.Header.VisiblePosition = 12
        UltraGridColumn58.Header.VisiblePosition = 14
        UltraGridColumn59.Header.VisiblePosition = 17
        UltraGridColumn60.Header.VisiblePosition = 18
        UltraGridColumn61.Header.VisiblePosition = 16
        UltraGridColumn62.Header.VisiblePosition = 19
        UltraGridColumn62.Hidden = True
        UltraGridColumn36.Header.Caption = "Processed"
        UltraGridColumn36.Header.VisiblePosition = 1
        UltraGridColumn37.Header.Caption = "Export Date"
        UltraGridColumn37.Header.VisiblePosition = 0
        UltraGridColumn38.Header.Caption = "Trans Value"
        UltraGridColumn38.Header.VisiblePosition = 20
        UltraGridColumn39.Header.VisiblePosition = 2
        UltraGridColumn40.Header.VisiblePosition = 21
        UltraGridColumn40.Hidden = True
        UltraGridColumn41.Header.VisiblePosition = 22
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 23
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 26
        UltraGridColumn44.Header.VisiblePosition = 28
        UltraGridColumn45.Header.VisiblePosition = 27
        UltraGridColumn41_1.Header.VisiblePosition = 24
        UltraGridColumn41_1.Hidden = True
        UltraGridColumn42_1.Header.VisiblePosition = 25
        UltraGridColumn42_1.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn41_1, UltraGridColumn42_1})
        Me.dgInternalBilling.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgInternalBilling.DisplayLayout.ColumnChooserEnabled = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgInternalBilling.DisplayLayout.MaxBandDepth = 1
        Me.dgInternalBilling.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.WithinBand
        Me.dgInternalBilling.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgInternalBilling.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgInternalBilling.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgInternalBilling.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgInternalBilling.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgInternalBilling.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgInternalBilling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgInternalBilling.Location = New System.Drawing.Point(0, 0)
        Me.dgInternalBilling.Name = "dgInternalBilling"
        Me.dgInternalBilling.Size = New System.Drawing.Size(483, 107)
        Me.dgInternalBilling.TabIndex = 0
        '
        'frmExportInternalSchoolBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(483, 367)
        Me.Name = "frmExportInternalSchoolBill"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Export Internal School Bills"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInternalBilling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.optExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxExportDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgInternalBilling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bsInternalBilling As System.Windows.Forms.BindingSource
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents optExport As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblExported As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxExportDate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblExport As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgInternalBilling As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
