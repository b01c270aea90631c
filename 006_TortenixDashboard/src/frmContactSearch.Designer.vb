<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContactSearch
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAmend As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to search by account number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to search by telephone number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to search by surname", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to search by post code", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant search criteria type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the text to search for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant search option", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Press to search", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Search results", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.grpbxSearchCriteriaType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoAccountNo = New System.Windows.Forms.RadioButton()
        Me.rdoTelNo = New System.Windows.Forms.RadioButton()
        Me.rdoSurname = New System.Windows.Forms.RadioButton()
        Me.rdoPostcode = New System.Windows.Forms.RadioButton()
        Me.pbSearchType = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.optSearchCriteriaType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optSearchOption = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTypeDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSearch = New Infragistics.Win.Misc.UltraLabel()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.btnAmend = New Infragistics.Win.Misc.UltraButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.dgSearchResult = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        CType(Me.grpbxSearchCriteriaType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbxSearchCriteriaType.SuspendLayout()
        CType(Me.optSearchCriteriaType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSearchOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Transparent
        Me.pnlHeader.Controls.Add(Me.grpbxSearchCriteriaType)
        Me.pnlHeader.Controls.Add(Me.pbSearchType)
        Me.pnlHeader.Controls.Add(Me.optSearchCriteriaType)
        Me.pnlHeader.Controls.Add(Me.txtSearch)
        Me.pnlHeader.Controls.Add(Me.optSearchOption)
        Me.pnlHeader.Controls.Add(Me.lblTypeDsc)
        Me.pnlHeader.Controls.Add(Me.btnSearch)
        Me.pnlHeader.Controls.Add(Me.UltraLabel1)
        Me.pnlHeader.Controls.Add(Me.lblSearch)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(919, 78)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlHeader, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.pnlHeader.TabIndex = 75
        '
        'grpbxSearchCriteriaType
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColor2 = System.Drawing.Color.Transparent
        Me.grpbxSearchCriteriaType.Appearance = Appearance1
        Me.grpbxSearchCriteriaType.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedFlat
        Me.grpbxSearchCriteriaType.Controls.Add(Me.rdoAccountNo)
        Me.grpbxSearchCriteriaType.Controls.Add(Me.rdoTelNo)
        Me.grpbxSearchCriteriaType.Controls.Add(Me.rdoSurname)
        Me.grpbxSearchCriteriaType.Controls.Add(Me.rdoPostcode)
        Me.grpbxSearchCriteriaType.Location = New System.Drawing.Point(501, 9)
        Me.grpbxSearchCriteriaType.Name = "grpbxSearchCriteriaType"
        Me.grpbxSearchCriteriaType.Size = New System.Drawing.Size(82, 66)
        Me.grpbxSearchCriteriaType.TabIndex = 33
        '
        'rdoAccountNo
        '
        Me.rdoAccountNo.AutoSize = True
        Me.rdoAccountNo.Location = New System.Drawing.Point(4, 46)
        Me.rdoAccountNo.Name = "rdoAccountNo"
        Me.rdoAccountNo.Size = New System.Drawing.Size(79, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAccountNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAccountNo.TabIndex = 32
        Me.rdoAccountNo.TabStop = True
        Me.rdoAccountNo.Text = "AccountNo"
        UltraToolTipInfo3.ToolTipText = "Tick to search by account number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAccountNo, UltraToolTipInfo3)
        Me.rdoAccountNo.UseVisualStyleBackColor = True
        '
        'rdoTelNo
        '
        Me.rdoTelNo.AutoSize = True
        Me.rdoTelNo.Location = New System.Drawing.Point(4, 30)
        Me.rdoTelNo.Name = "rdoTelNo"
        Me.rdoTelNo.Size = New System.Drawing.Size(57, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTelNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTelNo.TabIndex = 31
        Me.rdoTelNo.TabStop = True
        Me.rdoTelNo.Text = "Tel No"
        UltraToolTipInfo4.ToolTipText = "Tick to search by telephone number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTelNo, UltraToolTipInfo4)
        Me.rdoTelNo.UseVisualStyleBackColor = True
        '
        'rdoSurname
        '
        Me.rdoSurname.AutoSize = True
        Me.rdoSurname.Checked = True
        Me.rdoSurname.Location = New System.Drawing.Point(4, -2)
        Me.rdoSurname.Name = "rdoSurname"
        Me.rdoSurname.Size = New System.Drawing.Size(67, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSurname, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSurname.TabIndex = 29
        Me.rdoSurname.TabStop = True
        Me.rdoSurname.Text = "Surname"
        UltraToolTipInfo5.ToolTipText = "Tick to search by surname"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSurname, UltraToolTipInfo5)
        Me.rdoSurname.UseVisualStyleBackColor = True
        '
        'rdoPostcode
        '
        Me.rdoPostcode.AutoSize = True
        Me.rdoPostcode.Location = New System.Drawing.Point(4, 14)
        Me.rdoPostcode.Name = "rdoPostcode"
        Me.rdoPostcode.Size = New System.Drawing.Size(74, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPostcode, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPostcode.TabIndex = 30
        Me.rdoPostcode.TabStop = True
        Me.rdoPostcode.Text = "Post Code"
        UltraToolTipInfo6.ToolTipText = "Tick to search by post code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPostcode, UltraToolTipInfo6)
        Me.rdoPostcode.UseVisualStyleBackColor = True
        '
        'pbSearchType
        '
        Me.pbSearchType.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbSearchType.Location = New System.Drawing.Point(4, 5)
        Me.pbSearchType.Name = "pbSearchType"
        Me.pbSearchType.Size = New System.Drawing.Size(57, 50)
        Me.pbSearchType.TabIndex = 28
        '
        'optSearchCriteriaType
        '
        Me.optSearchCriteriaType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSearchCriteriaType.CheckedIndex = 0
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Surname"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Post Code"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Tel No"
        Me.optSearchCriteriaType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optSearchCriteriaType.ItemSpacingVertical = 2
        Me.optSearchCriteriaType.Location = New System.Drawing.Point(590, 24)
        Me.optSearchCriteriaType.Name = "optSearchCriteriaType"
        Me.optSearchCriteriaType.Size = New System.Drawing.Size(74, 65)
        Me.optSearchCriteriaType.TabIndex = 23
        Me.optSearchCriteriaType.Text = "Surname"
        UltraToolTipInfo1.ToolTipText = "Select the relevant search criteria type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optSearchCriteriaType, UltraToolTipInfo1)
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Location = New System.Drawing.Point(666, 7)
        Me.txtSearch.MaxLength = 30
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(154, 21)
        Me.txtSearch.TabIndex = 0
        UltraToolTipInfo2.ToolTipText = "Enter the text to search for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSearch, UltraToolTipInfo2)
        '
        'optSearchOption
        '
        Me.optSearchOption.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSearchOption.CheckedIndex = 1
        ValueListItem5.DataValue = CType(0, Byte)
        ValueListItem5.DisplayText = "Exact Match"
        ValueListItem6.DataValue = CType(1, Byte)
        ValueListItem6.DisplayText = "Starting With"
        ValueListItem4.DataValue = CType(2, Byte)
        ValueListItem4.DisplayText = "Containing"
        Me.optSearchOption.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem4})
        Me.optSearchOption.ItemSpacingVertical = 2
        Me.optSearchOption.Location = New System.Drawing.Point(828, 7)
        Me.optSearchOption.Name = "optSearchOption"
        Me.optSearchOption.Size = New System.Drawing.Size(84, 55)
        Me.optSearchOption.TabIndex = 25
        Me.optSearchOption.Text = "Starting With"
        UltraToolTipInfo7.ToolTipText = "Select the relevant search option"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optSearchOption, UltraToolTipInfo7)
        '
        'lblTypeDsc
        '
        Me.lblTypeDsc.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTypeDsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTypeDsc.ForeColor = System.Drawing.Color.White
        Me.lblTypeDsc.Location = New System.Drawing.Point(67, 5)
        Me.lblTypeDsc.Name = "lblTypeDsc"
        Me.lblTypeDsc.Size = New System.Drawing.Size(261, 57)
        Me.lblTypeDsc.TabIndex = 21
        Me.lblTypeDsc.Text = "Search"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(745, 33)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 24
        Me.btnSearch.Text = "Search"
        UltraToolTipInfo11.ToolTipText = "Press to search"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSearch, UltraToolTipInfo11)
        '
        'UltraLabel1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.UltraLabel1.Location = New System.Drawing.Point(421, 7)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(80, 23)
        Me.UltraLabel1.TabIndex = 22
        Me.UltraLabel1.Text = "Search By:"
        '
        'lblSearch
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblSearch.Appearance = Appearance20
        Me.lblSearch.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblSearch.Location = New System.Drawing.Point(583, 8)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(80, 23)
        Me.lblSearch.TabIndex = 17
        Me.lblSearch.Text = "Search For:"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(739, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(80, 28)
        Me.btnNew.TabIndex = 80
        Me.btnNew.Text = "New"
        '
        'btnAmend
        '
        Me.btnAmend.Location = New System.Drawing.Point(827, 6)
        Me.btnAmend.Name = "btnAmend"
        Me.btnAmend.Size = New System.Drawing.Size(80, 28)
        Me.btnAmend.TabIndex = 81
        Me.btnAmend.Text = "Amend"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Controls.Add(Me.btnAmend)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 453)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(919, 41)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Panel1.TabIndex = 82
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 78)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(919, 3)
        Me.InboxControlStyler1.SetStyleSettings(Me.Splitter1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Splitter1.TabIndex = 85
        Me.Splitter1.TabStop = False
        '
        'dgSearchResult
        '
        Me.dgSearchResult.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSearchResult.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgSearchResult.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgSearchResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSearchResult.Location = New System.Drawing.Point(0, 81)
        Me.dgSearchResult.Name = "dgSearchResult"
        Me.dgSearchResult.Size = New System.Drawing.Size(919, 372)
        Me.dgSearchResult.TabIndex = 0
        Me.dgSearchResult.Text = "Search Results (double click to select)"
        UltraToolTipInfo24.ToolTipText = "Search results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgSearchResult, UltraToolTipInfo24)
        '
        'frmContactSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(919, 494)
        Me.Controls.Add(Me.dgSearchResult)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "frmContactSearch"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Name Search"
        Me.Controls.SetChildIndex(Me.pnlHeader, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Splitter1, 0)
        Me.Controls.SetChildIndex(Me.dgSearchResult, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.grpbxSearchCriteriaType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbxSearchCriteriaType.ResumeLayout(False)
        Me.grpbxSearchCriteriaType.PerformLayout()
        CType(Me.optSearchCriteriaType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSearchOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optSearchCriteriaType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optSearchOption As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pbSearchType As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpbxSearchCriteriaType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoAccountNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTelNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSurname As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPostcode As System.Windows.Forms.RadioButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents dgSearchResult As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
