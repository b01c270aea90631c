<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalysisFieldSelect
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlLine7 = New System.Windows.Forms.Panel()
        Me.pnlLine1 = New System.Windows.Forms.Panel()
        Me.chkBusinessName = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblCounty = New Infragistics.Win.Misc.UltraLabel()
        Me.chkCountry = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblAddressLine1 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLine2 = New System.Windows.Forms.Panel()
        Me.chkJobTitle = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pnlLine8 = New System.Windows.Forms.Panel()
        Me.pnlLine3 = New System.Windows.Forms.Panel()
        Me.chkName = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblAddressLine2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLine4 = New System.Windows.Forms.Panel()
        Me.lblPostCode = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLine5 = New System.Windows.Forms.Panel()
        Me.pnlLine9 = New System.Windows.Forms.Panel()
        Me.lbTown = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLIne6 = New System.Windows.Forms.Panel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlLine10 = New System.Windows.Forms.Panel()
        Me.dgAvailableFields = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lblLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.btnLine1Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine1Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine2Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine2Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine3Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine3Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine4Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine4Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine5Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine5Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine6Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine6Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine7Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine7Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine8Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine8Minus = New Infragistics.Win.Misc.UltraButton()
        Me.btnAuto = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine9Add = New Infragistics.Win.Misc.UltraButton()
        Me.btnLine9Minus = New Infragistics.Win.Misc.UltraButton()
        Me.tabWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgOrderBy = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dgAvailableFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWizard.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.dgOrderBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine7)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine1)
        Me.UltraTabPageControl1.Controls.Add(Me.chkBusinessName)
        Me.UltraTabPageControl1.Controls.Add(Me.lblCounty)
        Me.UltraTabPageControl1.Controls.Add(Me.chkCountry)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddressLine1)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine2)
        Me.UltraTabPageControl1.Controls.Add(Me.chkJobTitle)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine8)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine3)
        Me.UltraTabPageControl1.Controls.Add(Me.chkName)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddressLine2)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine4)
        Me.UltraTabPageControl1.Controls.Add(Me.lblPostCode)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine5)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLine9)
        Me.UltraTabPageControl1.Controls.Add(Me.lbTown)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlLIne6)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(404, 256)
        '
        'pnlLine7
        '
        Me.pnlLine7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine7.Location = New System.Drawing.Point(132, 162)
        Me.pnlLine7.Name = "pnlLine7"
        Me.pnlLine7.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine7.TabIndex = 44
        '
        'pnlLine1
        '
        Me.pnlLine1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine1.Location = New System.Drawing.Point(132, 0)
        Me.pnlLine1.Name = "pnlLine1"
        Me.pnlLine1.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine1.TabIndex = 38
        '
        'chkBusinessName
        '
        Me.chkBusinessName.Location = New System.Drawing.Point(12, 52)
        Me.chkBusinessName.Name = "chkBusinessName"
        Me.chkBusinessName.Size = New System.Drawing.Size(114, 20)
        Me.chkBusinessName.TabIndex = 66
        Me.chkBusinessName.Text = "Business Name:"
        '
        'lblCounty
        '
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblCounty.Appearance = Appearance1
        Me.lblCounty.Location = New System.Drawing.Point(31, 162)
        Me.lblCounty.Name = "lblCounty"
        Me.lblCounty.Size = New System.Drawing.Size(106, 23)
        Me.lblCounty.TabIndex = 33
        Me.lblCounty.Text = "County/PostCode:"
        '
        'chkCountry
        '
        Me.chkCountry.Location = New System.Drawing.Point(15, 219)
        Me.chkCountry.Name = "chkCountry"
        Me.chkCountry.Size = New System.Drawing.Size(88, 20)
        Me.chkCountry.TabIndex = 37
        Me.chkCountry.Text = "Country:"
        '
        'lblAddressLine1
        '
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblAddressLine1.Appearance = Appearance2
        Me.lblAddressLine1.Location = New System.Drawing.Point(31, 78)
        Me.lblAddressLine1.Name = "lblAddressLine1"
        Me.lblAddressLine1.Size = New System.Drawing.Size(91, 23)
        Me.lblAddressLine1.TabIndex = 30
        Me.lblAddressLine1.Text = "Address Line1:"
        '
        'pnlLine2
        '
        Me.pnlLine2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine2.Location = New System.Drawing.Point(132, 27)
        Me.pnlLine2.Name = "pnlLine2"
        Me.pnlLine2.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine2.TabIndex = 39
        '
        'chkJobTitle
        '
        Me.chkJobTitle.Checked = True
        Me.chkJobTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkJobTitle.Location = New System.Drawing.Point(12, 25)
        Me.chkJobTitle.Name = "chkJobTitle"
        Me.chkJobTitle.Size = New System.Drawing.Size(88, 20)
        Me.chkJobTitle.TabIndex = 36
        Me.chkJobTitle.Text = "Job Title:"
        '
        'pnlLine8
        '
        Me.pnlLine8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine8.Location = New System.Drawing.Point(132, 190)
        Me.pnlLine8.Name = "pnlLine8"
        Me.pnlLine8.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine8.TabIndex = 45
        '
        'pnlLine3
        '
        Me.pnlLine3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine3.Enabled = False
        Me.pnlLine3.Location = New System.Drawing.Point(132, 54)
        Me.pnlLine3.Name = "pnlLine3"
        Me.pnlLine3.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine3.TabIndex = 40
        '
        'chkName
        '
        Me.chkName.Checked = True
        Me.chkName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkName.Location = New System.Drawing.Point(12, 0)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(88, 20)
        Me.chkName.TabIndex = 35
        Me.chkName.Text = "Name:"
        '
        'lblAddressLine2
        '
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblAddressLine2.Appearance = Appearance3
        Me.lblAddressLine2.Location = New System.Drawing.Point(31, 106)
        Me.lblAddressLine2.Name = "lblAddressLine2"
        Me.lblAddressLine2.Size = New System.Drawing.Size(95, 23)
        Me.lblAddressLine2.TabIndex = 31
        Me.lblAddressLine2.Text = "Address Line 2:"
        '
        'pnlLine4
        '
        Me.pnlLine4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine4.Location = New System.Drawing.Point(132, 81)
        Me.pnlLine4.Name = "pnlLine4"
        Me.pnlLine4.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine4.TabIndex = 41
        '
        'lblPostCode
        '
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblPostCode.Appearance = Appearance4
        Me.lblPostCode.Location = New System.Drawing.Point(31, 190)
        Me.lblPostCode.Name = "lblPostCode"
        Me.lblPostCode.Size = New System.Drawing.Size(95, 23)
        Me.lblPostCode.TabIndex = 34
        Me.lblPostCode.Text = "Post Code:"
        '
        'pnlLine5
        '
        Me.pnlLine5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine5.Location = New System.Drawing.Point(132, 108)
        Me.pnlLine5.Name = "pnlLine5"
        Me.pnlLine5.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine5.TabIndex = 42
        '
        'pnlLine9
        '
        Me.pnlLine9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine9.Enabled = False
        Me.pnlLine9.Location = New System.Drawing.Point(132, 218)
        Me.pnlLine9.Name = "pnlLine9"
        Me.pnlLine9.Size = New System.Drawing.Size(272, 22)
        Me.pnlLine9.TabIndex = 63
        '
        'lbTown
        '
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lbTown.Appearance = Appearance5
        Me.lbTown.Location = New System.Drawing.Point(31, 134)
        Me.lbTown.Name = "lbTown"
        Me.lbTown.Size = New System.Drawing.Size(95, 23)
        Me.lbTown.TabIndex = 32
        Me.lbTown.Text = "Town:"
        '
        'pnlLIne6
        '
        Me.pnlLIne6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLIne6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLIne6.Location = New System.Drawing.Point(132, 135)
        Me.pnlLIne6.Name = "pnlLIne6"
        Me.pnlLIne6.Size = New System.Drawing.Size(272, 22)
        Me.pnlLIne6.TabIndex = 43
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.pnlLine10)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(404, 256)
        '
        'pnlLine10
        '
        Me.pnlLine10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine10.Location = New System.Drawing.Point(3, 27)
        Me.pnlLine10.Name = "pnlLine10"
        Me.pnlLine10.Size = New System.Drawing.Size(398, 22)
        Me.pnlLine10.TabIndex = 41
        '
        'dgAvailableFields
        '
        Me.dgAvailableFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        UltraGridBand1.Header.Caption = "Available Fields"
        Me.dgAvailableFields.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgAvailableFields.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgAvailableFields.Location = New System.Drawing.Point(0, 0)
        Me.dgAvailableFields.Name = "dgAvailableFields"
        Me.dgAvailableFields.Size = New System.Drawing.Size(230, 277)
        Me.dgAvailableFields.TabIndex = 22
        Me.dgAvailableFields.Text = "Available Fields"
        '
        'lblLabel6
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblLabel6.Appearance = Appearance6
        Me.lblLabel6.Location = New System.Drawing.Point(489, 247)
        Me.lblLabel6.Name = "lblLabel6"
        Me.lblLabel6.Size = New System.Drawing.Size(68, 23)
        Me.lblLabel6.TabIndex = 27
        Me.lblLabel6.Text = "Line 6:"
        '
        'lblLabel5
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblLabel5.Appearance = Appearance7
        Me.lblLabel5.Location = New System.Drawing.Point(489, 219)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(68, 23)
        Me.lblLabel5.TabIndex = 26
        Me.lblLabel5.Text = "Line 5:"
        '
        'lblLabel4
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblLabel4.Appearance = Appearance8
        Me.lblLabel4.Location = New System.Drawing.Point(489, 191)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(68, 23)
        Me.lblLabel4.TabIndex = 25
        Me.lblLabel4.Text = "Line 4:"
        '
        'lblLabel3
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblLabel3.Appearance = Appearance9
        Me.lblLabel3.Location = New System.Drawing.Point(489, 163)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(68, 23)
        Me.lblLabel3.TabIndex = 24
        Me.lblLabel3.Text = "Line 3:"
        '
        'lblLabel2
        '
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblLabel2.Appearance = Appearance10
        Me.lblLabel2.Location = New System.Drawing.Point(489, 135)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(68, 23)
        Me.lblLabel2.TabIndex = 23
        Me.lblLabel2.Text = "Line 2:"
        '
        'lblLabel1
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblLabel1.Appearance = Appearance11
        Me.lblLabel1.Location = New System.Drawing.Point(489, 107)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(68, 23)
        Me.lblLabel1.TabIndex = 22
        Me.lblLabel1.Text = "Line 1:"
        '
        'UltraLabel8
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance12
        Me.UltraLabel8.Location = New System.Drawing.Point(24, 134)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel8.TabIndex = 20
        Me.UltraLabel8.Text = "Labels Downs:"
        '
        'UltraNumericEditor2
        '
        Me.UltraNumericEditor2.Location = New System.Drawing.Point(117, 134)
        Me.UltraNumericEditor2.MaskInput = "nnn"
        Me.UltraNumericEditor2.MaxValue = 10
        Me.UltraNumericEditor2.MinValue = 1
        Me.UltraNumericEditor2.Name = "UltraNumericEditor2"
        Me.UltraNumericEditor2.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor2.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.UltraNumericEditor2.TabIndex = 19
        '
        'UltraLabel7
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance13
        Me.UltraLabel7.Location = New System.Drawing.Point(24, 107)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel7.TabIndex = 18
        Me.UltraLabel7.Text = "Labels Across:"
        '
        'UltraNumericEditor1
        '
        Me.UltraNumericEditor1.Location = New System.Drawing.Point(117, 107)
        Me.UltraNumericEditor1.MaskInput = "nnn"
        Me.UltraNumericEditor1.MaxValue = 5
        Me.UltraNumericEditor1.MinValue = 1
        Me.UltraNumericEditor1.Name = "UltraNumericEditor1"
        Me.UltraNumericEditor1.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor1.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.UltraNumericEditor1.TabIndex = 17
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 41)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 16
        Me.UltraLabel6.Text = "Select the Label Options"
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(24, 41)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox5.TabIndex = 15
        Me.PictureBox5.TabStop = False
        '
        'btnLine1Minus
        '
        Appearance14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance14.TextVAlignAsString = "Middle"
        Me.btnLine1Minus.Appearance = Appearance14
        Me.btnLine1Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine1Minus.Location = New System.Drawing.Point(236, 0)
        Me.btnLine1Minus.Name = "btnLine1Minus"
        Me.btnLine1Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine1Minus.TabIndex = 46
        Me.btnLine1Minus.Text = "-"
        '
        'btnLine1Add
        '
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine1Add.Appearance = Appearance15
        Me.btnLine1Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine1Add.Location = New System.Drawing.Point(267, 0)
        Me.btnLine1Add.Name = "btnLine1Add"
        Me.btnLine1Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine1Add.TabIndex = 47
        Me.btnLine1Add.Text = "+"
        '
        'btnLine2Add
        '
        Appearance16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine2Add.Appearance = Appearance16
        Me.btnLine2Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine2Add.Location = New System.Drawing.Point(267, 27)
        Me.btnLine2Add.Name = "btnLine2Add"
        Me.btnLine2Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine2Add.TabIndex = 49
        Me.btnLine2Add.Text = "+"
        '
        'btnLine2Minus
        '
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance17.TextVAlignAsString = "Middle"
        Me.btnLine2Minus.Appearance = Appearance17
        Me.btnLine2Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine2Minus.Location = New System.Drawing.Point(236, 27)
        Me.btnLine2Minus.Name = "btnLine2Minus"
        Me.btnLine2Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine2Minus.TabIndex = 48
        Me.btnLine2Minus.Text = "-"
        '
        'btnLine3Add
        '
        Appearance18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine3Add.Appearance = Appearance18
        Me.btnLine3Add.Enabled = False
        Me.btnLine3Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine3Add.Location = New System.Drawing.Point(267, 54)
        Me.btnLine3Add.Name = "btnLine3Add"
        Me.btnLine3Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine3Add.TabIndex = 51
        Me.btnLine3Add.Text = "+"
        '
        'btnLine3Minus
        '
        Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance19.TextVAlignAsString = "Middle"
        Me.btnLine3Minus.Appearance = Appearance19
        Me.btnLine3Minus.Enabled = False
        Me.btnLine3Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine3Minus.Location = New System.Drawing.Point(236, 54)
        Me.btnLine3Minus.Name = "btnLine3Minus"
        Me.btnLine3Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine3Minus.TabIndex = 50
        Me.btnLine3Minus.Text = "-"
        '
        'btnLine4Add
        '
        Appearance20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine4Add.Appearance = Appearance20
        Me.btnLine4Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine4Add.Location = New System.Drawing.Point(267, 81)
        Me.btnLine4Add.Name = "btnLine4Add"
        Me.btnLine4Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine4Add.TabIndex = 53
        Me.btnLine4Add.Text = "+"
        '
        'btnLine4Minus
        '
        Appearance21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance21.TextVAlignAsString = "Middle"
        Me.btnLine4Minus.Appearance = Appearance21
        Me.btnLine4Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine4Minus.Location = New System.Drawing.Point(236, 81)
        Me.btnLine4Minus.Name = "btnLine4Minus"
        Me.btnLine4Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine4Minus.TabIndex = 52
        Me.btnLine4Minus.Text = "-"
        '
        'btnLine5Add
        '
        Appearance22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine5Add.Appearance = Appearance22
        Me.btnLine5Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine5Add.Location = New System.Drawing.Point(267, 108)
        Me.btnLine5Add.Name = "btnLine5Add"
        Me.btnLine5Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine5Add.TabIndex = 55
        Me.btnLine5Add.Text = "+"
        '
        'btnLine5Minus
        '
        Appearance23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance23.TextVAlignAsString = "Middle"
        Me.btnLine5Minus.Appearance = Appearance23
        Me.btnLine5Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine5Minus.Location = New System.Drawing.Point(236, 108)
        Me.btnLine5Minus.Name = "btnLine5Minus"
        Me.btnLine5Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine5Minus.TabIndex = 54
        Me.btnLine5Minus.Text = "-"
        '
        'btnLine6Add
        '
        Appearance24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine6Add.Appearance = Appearance24
        Me.btnLine6Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine6Add.Location = New System.Drawing.Point(267, 135)
        Me.btnLine6Add.Name = "btnLine6Add"
        Me.btnLine6Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine6Add.TabIndex = 57
        Me.btnLine6Add.Text = "+"
        '
        'btnLine6Minus
        '
        Appearance25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance25.TextVAlignAsString = "Middle"
        Me.btnLine6Minus.Appearance = Appearance25
        Me.btnLine6Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine6Minus.Location = New System.Drawing.Point(236, 135)
        Me.btnLine6Minus.Name = "btnLine6Minus"
        Me.btnLine6Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine6Minus.TabIndex = 56
        Me.btnLine6Minus.Text = "-"
        '
        'btnLine7Add
        '
        Appearance26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine7Add.Appearance = Appearance26
        Me.btnLine7Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine7Add.Location = New System.Drawing.Point(267, 162)
        Me.btnLine7Add.Name = "btnLine7Add"
        Me.btnLine7Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine7Add.TabIndex = 59
        Me.btnLine7Add.Text = "+"
        '
        'btnLine7Minus
        '
        Appearance27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance27.TextVAlignAsString = "Middle"
        Me.btnLine7Minus.Appearance = Appearance27
        Me.btnLine7Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine7Minus.Location = New System.Drawing.Point(236, 162)
        Me.btnLine7Minus.Name = "btnLine7Minus"
        Me.btnLine7Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine7Minus.TabIndex = 58
        Me.btnLine7Minus.Text = "-"
        '
        'btnLine8Add
        '
        Appearance28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine8Add.Appearance = Appearance28
        Me.btnLine8Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine8Add.Location = New System.Drawing.Point(267, 190)
        Me.btnLine8Add.Name = "btnLine8Add"
        Me.btnLine8Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine8Add.TabIndex = 61
        Me.btnLine8Add.Text = "+"
        '
        'btnLine8Minus
        '
        Appearance29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance29.TextVAlignAsString = "Middle"
        Me.btnLine8Minus.Appearance = Appearance29
        Me.btnLine8Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine8Minus.Location = New System.Drawing.Point(236, 190)
        Me.btnLine8Minus.Name = "btnLine8Minus"
        Me.btnLine8Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine8Minus.TabIndex = 60
        Me.btnLine8Minus.Text = "-"
        '
        'btnAuto
        '
        Me.btnAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAuto.Location = New System.Drawing.Point(235, 254)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(89, 23)
        Me.btnAuto.TabIndex = 62
        Me.btnAuto.Text = "Auto Assign"
        '
        'btnLine9Add
        '
        Appearance30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnLine9Add.Appearance = Appearance30
        Me.btnLine9Add.Enabled = False
        Me.btnLine9Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine9Add.Location = New System.Drawing.Point(267, 218)
        Me.btnLine9Add.Name = "btnLine9Add"
        Me.btnLine9Add.Size = New System.Drawing.Size(30, 23)
        Me.btnLine9Add.TabIndex = 65
        Me.btnLine9Add.Text = "+"
        '
        'btnLine9Minus
        '
        Appearance31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance31.TextVAlignAsString = "Middle"
        Me.btnLine9Minus.Appearance = Appearance31
        Me.btnLine9Minus.Enabled = False
        Me.btnLine9Minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine9Minus.Location = New System.Drawing.Point(236, 218)
        Me.btnLine9Minus.Name = "btnLine9Minus"
        Me.btnLine9Minus.Size = New System.Drawing.Size(30, 23)
        Me.btnLine9Minus.TabIndex = 64
        Me.btnLine9Minus.Text = "-"
        '
        'tabWizard
        '
        Me.tabWizard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Me.tabWizard.Appearance = Appearance32
        Me.tabWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tabWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tabWizard.Controls.Add(Me.UltraTabPageControl3)
        Me.tabWizard.Location = New System.Drawing.Point(297, 1)
        Me.tabWizard.Name = "tabWizard"
        Me.tabWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabWizard.Size = New System.Drawing.Size(404, 276)
        Me.tabWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tabWizard.TabIndex = 68
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "tab1"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "tab2"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "tab3"
        Me.tabWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabWizard.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(404, 276)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.dgOrderBy)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(404, 276)
        '
        'dgOrderBy
        '
        Me.dgOrderBy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        UltraGridBand2.Header.Caption = "Order By"
        Me.dgOrderBy.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgOrderBy.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgOrderBy.Location = New System.Drawing.Point(9, 0)
        Me.dgOrderBy.Name = "dgOrderBy"
        Me.dgOrderBy.Size = New System.Drawing.Size(230, 277)
        Me.dgOrderBy.TabIndex = 23
        Me.dgOrderBy.Text = "Order By"
        '
        'AnalysisFieldSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnAuto)
        Me.Controls.Add(Me.tabWizard)
        Me.Controls.Add(Me.btnLine9Add)
        Me.Controls.Add(Me.btnLine9Minus)
        Me.Controls.Add(Me.btnLine8Add)
        Me.Controls.Add(Me.btnLine8Minus)
        Me.Controls.Add(Me.btnLine7Add)
        Me.Controls.Add(Me.btnLine7Minus)
        Me.Controls.Add(Me.btnLine6Add)
        Me.Controls.Add(Me.btnLine6Minus)
        Me.Controls.Add(Me.btnLine5Add)
        Me.Controls.Add(Me.btnLine5Minus)
        Me.Controls.Add(Me.btnLine4Add)
        Me.Controls.Add(Me.btnLine4Minus)
        Me.Controls.Add(Me.btnLine3Add)
        Me.Controls.Add(Me.btnLine3Minus)
        Me.Controls.Add(Me.btnLine2Add)
        Me.Controls.Add(Me.btnLine2Minus)
        Me.Controls.Add(Me.btnLine1Add)
        Me.Controls.Add(Me.btnLine1Minus)
        Me.Controls.Add(Me.dgAvailableFields)
        Me.Name = "AnalysisFieldSelect"
        Me.Size = New System.Drawing.Size(703, 287)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.dgAvailableFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWizard.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.dgOrderBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgAvailableFields As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraNumericEditor2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraNumericEditor1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCounty As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbTown As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAddressLine2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAddressLine1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPostCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkName As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkJobTitle As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCountry As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlLine1 As System.Windows.Forms.Panel
    Friend WithEvents pnlLine2 As System.Windows.Forms.Panel
    Friend WithEvents pnlLine3 As System.Windows.Forms.Panel
    Friend WithEvents pnlLine4 As System.Windows.Forms.Panel
    Friend WithEvents pnlLine5 As System.Windows.Forms.Panel
    Friend WithEvents pnlLIne6 As System.Windows.Forms.Panel
    Friend WithEvents pnlLine7 As System.Windows.Forms.Panel
    Friend WithEvents pnlLine8 As System.Windows.Forms.Panel
    Friend WithEvents btnLine1Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine1Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine2Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine2Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine3Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine3Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine4Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine4Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine5Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine5Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine6Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine6Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine7Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine7Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine8Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine8Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAuto As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine9Add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLine9Minus As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlLine9 As System.Windows.Forms.Panel
    Friend WithEvents chkBusinessName As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tabWizard As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pnlLine10 As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgOrderBy As Infragistics.Win.UltraWinGrid.UltraGrid

End Class
