Partial Class frmPupil
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if this pupil has a disability", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if applicable", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent information for Pupil", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relationship type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relationship type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupil))
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent 1's information", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent 2's information", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil's Age", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter emergency contact number for this pupil", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if this pupil is a Looked After Child", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil's Year Group", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilSchool", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilSchool")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolID", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchool")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if this pupil recieves Free School Meals", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Is the pupil male or female", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil's Address", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter pupil's unique ID", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select charge category from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Ethic group from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil's Date Of Birth", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if this pupil is an Adult", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil's Home Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil Email", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter pupil's SEN Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil Mobile Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolbar1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbSchool")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchool")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchool")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchool")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchool")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuSchools")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchool")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchool")
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Pupil Name", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TabDetail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkDisability = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSEN = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxParentDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblParentType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxParent2RelationshipType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxParent1RelationshipType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtParent1Name = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtParent2Name = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblParent2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblParent1 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkEthnicGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtAge = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAge = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmergencyContactNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEmergencyContactNo = New Infragistics.Win.Misc.UltraLabel()
        Me.chkLookedAfterChild = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtYrGroup = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblYrGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dgSchools = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilSchool = New System.Windows.Forms.BindingSource(Me.components)
        Me.pbxPhoto = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.chkFreeSchoolMeals = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnExternalSearchUPID = New Infragistics.Win.Misc.UltraButton()
        Me.OptGender = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblParentHomeTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.btnDeletePhoto = New Infragistics.Win.Misc.UltraButton()
        Me.btnPhoto = New Infragistics.Win.Misc.UltraButton()
        Me.txtAddress = New Tortenix.Dashboard.TortenixAddress()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel()
        Me.txtUniquePupilID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dtpConsentDate4 = New Tortenix.Dashboard.TortenixDatePicker()
        Me.dtpConsentDate2 = New Tortenix.Dashboard.TortenixDatePicker()
        Me.dtpConsentDate3 = New Tortenix.Dashboard.TortenixDatePicker()
        Me.dtpConsentDate1 = New Tortenix.Dashboard.TortenixDatePicker()
        Me.lblConsentDate1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConsentDate4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConsentDate3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConsentDate2 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxEthnicGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtpDOB = New Tortenix.Dashboard.TortenixDatePicker()
        Me.chkAdult = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnEMS = New Infragistics.Win.Misc.UltraButton()
        Me.lblUniquePupilID = New Infragistics.Win.Misc.UltraLabel()
        Me.Label7 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDOB = New Infragistics.Win.Misc.UltraLabel()
        Me.Label8 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSENNumber = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHomePhone = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPupilEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSen = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilMobile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TabTuition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilTuition1 = New Tortenix.Dashboard.TortenixPupilTuition()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixEvents1 = New Tortenix.Dashboard.TortenixEvents()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilApplication1 = New Tortenix.Dashboard.TortenixPupilApplication()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilSubscription2 = New Tortenix.Dashboard.TortenixPupilSubscription()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilWaitingList2 = New Tortenix.Dashboard.TortenixPupilWaitingList()
        Me.TabGroup = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilGroup2 = New Tortenix.Dashboard.TortenixPupilGroup()
        Me.TabHireDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixResourceHireLoan1 = New Tortenix.Dashboard.TortenixResourceHireLoan()
        Me.TabExams = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixExam1 = New Tortenix.Dashboard.TortenixExam()
        Me.TabPayers = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilPayerList2 = New Tortenix.Dashboard.TortenixPupilPayerList()
        Me.TabCorrespondence = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixCorrespondence1 = New Tortenix.Dashboard.TortenixContactActivity()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixUserPublishProfile1 = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.TabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtNotes = New Tortenix.CoreV4.TortenixRichTextEditor()
        Me.TabMedical = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtMedicalNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TabDiaetary = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtDietaryNeeds = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPupilReport1 = New Tortenix.Dashboard.TortenixPupilReport()
        Me.tbSchools = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabSchools = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tabApplications = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblPupil = New Infragistics.Win.Misc.UltraLabel()
        Me.dvPupilsAttending = New System.Data.DataView()
        Me.mnuSchool = New System.Windows.Forms.ContextMenu()
        Me.mnuSchoolDelete = New System.Windows.Forms.MenuItem()
        Me.mnuTuition = New System.Windows.Forms.ContextMenu()
        Me.mnuAmendTuition = New System.Windows.Forms.MenuItem()
        Me.mnuChangeAssessment = New System.Windows.Forms.MenuItem()
        Me.mnuTerminateTuition = New System.Windows.Forms.MenuItem()
        Me.mnuRemoveTuition = New System.Windows.Forms.MenuItem()
        Me.mnuTBB = New System.Windows.Forms.ContextMenu()
        Me.mnuTBBDisplay = New System.Windows.Forms.MenuItem()
        Me.mnuTBBTrialLetter = New System.Windows.Forms.MenuItem()
        Me.mnuTBBReminderLetter = New System.Windows.Forms.MenuItem()
        Me.mnuTBBCreditDocuments = New System.Windows.Forms.MenuItem()
        Me.txtPupilName = New Tortenix.CoreV4.TortenixName()
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._frmRecordCardBaseUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._frmRecordCardBaseUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._frmRecordCardBaseUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._frmRecordCardBaseUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._frmRecordCardBaseAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
        Me.lblCurrentSchool = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixPupilSubscription1 = New Tortenix.Dashboard.TortenixPupilSubscription()
        Me.TortenixPupilWaitingList1 = New Tortenix.Dashboard.TortenixPupilWaitingList()
        Me.TortenixPupilGroup1 = New Tortenix.Dashboard.TortenixPupilGroup()
        Me.lblPupilNo = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDetail.SuspendLayout()
        CType(Me.chkDisability, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxParentDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxParentDetails.SuspendLayout()
        CType(Me.cbxParent2RelationshipType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxParent1RelationshipType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParent1Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParent2Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEthnicGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmergencyContactNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLookedAfterChild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYrGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.dgSchools, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFreeSchoolMeals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptGender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUniquePupilID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEthnicGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHomePhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabTuition.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.TabGroup.SuspendLayout()
        Me.TabHireDetails.SuspendLayout()
        Me.TabExams.SuspendLayout()
        Me.TabPayers.SuspendLayout()
        Me.TabCorrespondence.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.TabNotes.SuspendLayout()
        Me.TabMedical.SuspendLayout()
        CType(Me.txtMedicalNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDiaetary.SuspendLayout()
        CType(Me.txtDietaryNeeds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.tbSchools, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabApplications.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        CType(Me.dvPupilsAttending, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPupilNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCurrentSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TabControl1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1038, 511)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxSchool
        '
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(414, 332)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(117, 22)
        Me.cbxSchool.TabIndex = 0
        Me.cbxSchool.TabStop = False
        Me.cbxSchool.Visible = False
        '
        'TabDetail
        '
        Me.TabDetail.Controls.Add(Me.chkDisability)
        Me.TabDetail.Controls.Add(Me.chkSEN)
        Me.TabDetail.Controls.Add(Me.gbxParentDetails)
        Me.TabDetail.Controls.Add(Me.chkEthnicGroup)
        Me.TabDetail.Controls.Add(Me.txtAge)
        Me.TabDetail.Controls.Add(Me.lblAge)
        Me.TabDetail.Controls.Add(Me.txtEmergencyContactNo)
        Me.TabDetail.Controls.Add(Me.lblEmergencyContactNo)
        Me.TabDetail.Controls.Add(Me.chkLookedAfterChild)
        Me.TabDetail.Controls.Add(Me.txtYrGroup)
        Me.TabDetail.Controls.Add(Me.lblYrGroup)
        Me.TabDetail.Controls.Add(Me.UltraGroupBox1)
        Me.TabDetail.Controls.Add(Me.cbxSchool)
        Me.TabDetail.Controls.Add(Me.pbxPhoto)
        Me.TabDetail.Controls.Add(Me.chkFreeSchoolMeals)
        Me.TabDetail.Controls.Add(Me.btnExternalSearchUPID)
        Me.TabDetail.Controls.Add(Me.OptGender)
        Me.TabDetail.Controls.Add(Me.lblParentHomeTelNo)
        Me.TabDetail.Controls.Add(Me.btnDeletePhoto)
        Me.TabDetail.Controls.Add(Me.btnPhoto)
        Me.TabDetail.Controls.Add(Me.txtAddress)
        Me.TabDetail.Controls.Add(Me.UltraLabel1)
        Me.TabDetail.Controls.Add(Me.lblFunding)
        Me.TabDetail.Controls.Add(Me.txtUniquePupilID)
        Me.TabDetail.Controls.Add(Me.GroupBox1)
        Me.TabDetail.Controls.Add(Me.cbxFunding)
        Me.TabDetail.Controls.Add(Me.cbxEthnicGroup)
        Me.TabDetail.Controls.Add(Me.dtpDOB)
        Me.TabDetail.Controls.Add(Me.chkAdult)
        Me.TabDetail.Controls.Add(Me.btnEMS)
        Me.TabDetail.Controls.Add(Me.lblUniquePupilID)
        Me.TabDetail.Controls.Add(Me.Label7)
        Me.TabDetail.Controls.Add(Me.lblDOB)
        Me.TabDetail.Controls.Add(Me.Label8)
        Me.TabDetail.Controls.Add(Me.lblSENNumber)
        Me.TabDetail.Controls.Add(Me.txtHomePhone)
        Me.TabDetail.Controls.Add(Me.lblAddress)
        Me.TabDetail.Controls.Add(Me.txtPupilEmail)
        Me.TabDetail.Controls.Add(Me.txtSen)
        Me.TabDetail.Controls.Add(Me.txtPupilMobile)
        Me.TabDetail.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabDetail.Name = "TabDetail"
        Me.TabDetail.Size = New System.Drawing.Size(1020, 441)
        '
        'chkDisability
        '
        Me.chkDisability.Location = New System.Drawing.Point(454, 274)
        Me.chkDisability.Name = "chkDisability"
        Me.chkDisability.Size = New System.Drawing.Size(91, 20)
        Me.chkDisability.TabIndex = 21
        Me.chkDisability.Text = "Disability"
        UltraToolTipInfo1.ToolTipText = "Tick if this pupil has a disability"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDisability, UltraToolTipInfo1)
        '
        'chkSEN
        '
        Me.chkSEN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSEN.Location = New System.Drawing.Point(462, 242)
        Me.chkSEN.Name = "chkSEN"
        Me.chkSEN.Size = New System.Drawing.Size(54, 20)
        Me.chkSEN.TabIndex = 19
        Me.chkSEN.Text = "SEN:"
        UltraToolTipInfo2.ToolTipText = "Tick if applicable"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSEN, UltraToolTipInfo2)
        '
        'gbxParentDetails
        '
        Me.gbxParentDetails.Controls.Add(Me.lblParentType)
        Me.gbxParentDetails.Controls.Add(Me.cbxParent2RelationshipType)
        Me.gbxParentDetails.Controls.Add(Me.cbxParent1RelationshipType)
        Me.gbxParentDetails.Controls.Add(Me.txtParent1Name)
        Me.gbxParentDetails.Controls.Add(Me.txtParent2Name)
        Me.gbxParentDetails.Controls.Add(Me.lblParent2)
        Me.gbxParentDetails.Controls.Add(Me.lblParent1)
        Me.gbxParentDetails.Location = New System.Drawing.Point(8, 120)
        Me.gbxParentDetails.Name = "gbxParentDetails"
        Me.gbxParentDetails.Size = New System.Drawing.Size(400, 111)
        Me.gbxParentDetails.TabIndex = 30
        Me.gbxParentDetails.Text = "Parent Details"
        UltraToolTipInfo3.ToolTipText = "Enter Parent information for Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxParentDetails, UltraToolTipInfo3)
        '
        'lblParentType
        '
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblParentType.Appearance = Appearance2
        Me.lblParentType.Location = New System.Drawing.Point(287, 18)
        Me.lblParentType.Name = "lblParentType"
        Me.lblParentType.Size = New System.Drawing.Size(107, 23)
        Me.lblParentType.TabIndex = 106
        Me.lblParentType.Text = "Relationship Type"
        '
        'cbxParent2RelationshipType
        '
        Me.cbxParent2RelationshipType.Location = New System.Drawing.Point(293, 71)
        Me.cbxParent2RelationshipType.Name = "cbxParent2RelationshipType"
        Me.cbxParent2RelationshipType.Size = New System.Drawing.Size(100, 22)
        Me.cbxParent2RelationshipType.TabIndex = 14
        Me.cbxParent2RelationshipType.TabStop = False
        UltraToolTipInfo14.ToolTipText = "Select the relationship type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxParent2RelationshipType, UltraToolTipInfo14)
        '
        'cbxParent1RelationshipType
        '
        Me.cbxParent1RelationshipType.Location = New System.Drawing.Point(293, 44)
        Me.cbxParent1RelationshipType.Name = "cbxParent1RelationshipType"
        Me.cbxParent1RelationshipType.Size = New System.Drawing.Size(100, 22)
        Me.cbxParent1RelationshipType.TabIndex = 12
        Me.cbxParent1RelationshipType.TabStop = False
        UltraToolTipInfo16.ToolTipText = "Select the relationship type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxParent1RelationshipType, UltraToolTipInfo16)
        '
        'txtParent1Name
        '
        Appearance3.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        EditorButton2.Appearance = Appearance3
        EditorButton2.Key = "Edit"
        Appearance4.Image = My.Resources.Resources.Delete16
        EditorButton3.Appearance = Appearance4
        EditorButton3.Key = "Delete"
        Me.txtParent1Name.ButtonsRight.Add(EditorButton2)
        Me.txtParent1Name.ButtonsRight.Add(EditorButton3)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtParent1Name, Tortenix.CoreV4.EnableType.None)
        Me.txtParent1Name.Location = New System.Drawing.Point(89, 45)
        Me.txtParent1Name.Name = "txtParent1Name"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtParent1Name, 2)
        Me.txtParent1Name.ReadOnly = True
        Me.txtParent1Name.Size = New System.Drawing.Size(198, 21)
        Me.txtParent1Name.TabIndex = 11
        Me.txtParent1Name.Text = "UltraTextEditor1"
        UltraToolTipInfo20.ToolTipText = "Enter Parent 1's information"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtParent1Name, UltraToolTipInfo20)
        '
        'txtParent2Name
        '
        Appearance5.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        EditorButton4.Appearance = Appearance5
        EditorButton4.Key = "Edit"
        Appearance6.Image = My.Resources.Resources.Delete16
        EditorButton5.Appearance = Appearance6
        EditorButton5.Key = "Delete"
        Me.txtParent2Name.ButtonsRight.Add(EditorButton4)
        Me.txtParent2Name.ButtonsRight.Add(EditorButton5)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtParent2Name, Tortenix.CoreV4.EnableType.None)
        Me.txtParent2Name.Location = New System.Drawing.Point(89, 72)
        Me.txtParent2Name.Name = "txtParent2Name"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtParent2Name, 2)
        Me.txtParent2Name.ReadOnly = True
        Me.txtParent2Name.Size = New System.Drawing.Size(198, 21)
        Me.txtParent2Name.TabIndex = 13
        Me.txtParent2Name.Text = "UltraTextEditor1"
        UltraToolTipInfo21.ToolTipText = "Enter Parent 2's information"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtParent2Name, UltraToolTipInfo21)
        '
        'lblParent2
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblParent2.Appearance = Appearance8
        Me.lblParent2.Location = New System.Drawing.Point(-3, 72)
        Me.lblParent2.Name = "lblParent2"
        Me.lblParent2.Size = New System.Drawing.Size(86, 23)
        Me.lblParent2.TabIndex = 1
        Me.lblParent2.Text = "Parent 2 Name:"
        '
        'lblParent1
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblParent1.Appearance = Appearance7
        Me.lblParent1.Location = New System.Drawing.Point(-3, 49)
        Me.lblParent1.Name = "lblParent1"
        Me.lblParent1.Size = New System.Drawing.Size(86, 23)
        Me.lblParent1.TabIndex = 0
        Me.lblParent1.Text = "Parent 1 Name:"
        '
        'chkEthnicGroup
        '
        Me.chkEthnicGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEthnicGroup.Location = New System.Drawing.Point(425, 188)
        Me.chkEthnicGroup.Name = "chkEthnicGroup"
        Me.chkEthnicGroup.Size = New System.Drawing.Size(91, 20)
        Me.chkEthnicGroup.TabIndex = 16
        Me.chkEthnicGroup.Text = "Ethnic Group:"
        '
        'txtAge
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtAge, Tortenix.CoreV4.EnableType.None)
        Me.txtAge.Location = New System.Drawing.Point(325, 4)
        Me.txtAge.MaxLength = 20
        Me.txtAge.Name = "txtAge"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtAge, 2)
        Me.txtAge.ReadOnly = True
        Me.txtAge.Size = New System.Drawing.Size(30, 21)
        Me.txtAge.TabIndex = 0
        Me.txtAge.TabStop = False
        UltraToolTipInfo7.ToolTipText = "Enter Pupil's Age"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAge, UltraToolTipInfo7)
        '
        'lblAge
        '
        Me.lblAge.Location = New System.Drawing.Point(292, 8)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(27, 17)
        Me.lblAge.TabIndex = 103
        Me.lblAge.Text = "Age:"
        '
        'txtEmergencyContactNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmergencyContactNo, Tortenix.CoreV4.EnableType.None)
        Me.txtEmergencyContactNo.Location = New System.Drawing.Point(522, 32)
        Me.txtEmergencyContactNo.MaxLength = 20
        Me.txtEmergencyContactNo.Name = "txtEmergencyContactNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmergencyContactNo, 2)
        Me.txtEmergencyContactNo.Size = New System.Drawing.Size(94, 21)
        Me.txtEmergencyContactNo.TabIndex = 9
        UltraToolTipInfo10.ToolTipText = "Enter emergency contact number for this pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmergencyContactNo, UltraToolTipInfo10)
        '
        'lblEmergencyContactNo
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblEmergencyContactNo.Appearance = Appearance15
        Me.lblEmergencyContactNo.Location = New System.Drawing.Point(387, 36)
        Me.lblEmergencyContactNo.Name = "lblEmergencyContactNo"
        Me.lblEmergencyContactNo.Size = New System.Drawing.Size(129, 23)
        Me.lblEmergencyContactNo.TabIndex = 0
        Me.lblEmergencyContactNo.Text = "Emergency Contact No:"
        '
        'chkLookedAfterChild
        '
        Me.chkLookedAfterChild.Location = New System.Drawing.Point(550, 274)
        Me.chkLookedAfterChild.Name = "chkLookedAfterChild"
        Me.chkLookedAfterChild.Size = New System.Drawing.Size(131, 20)
        Me.chkLookedAfterChild.TabIndex = 22
        Me.chkLookedAfterChild.Text = "Looked After Child"
        UltraToolTipInfo12.ToolTipText = "Tick if this pupil is a Looked After Child"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLookedAfterChild, UltraToolTipInfo12)
        '
        'txtYrGroup
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtYrGroup, Tortenix.CoreV4.EnableType.None)
        Me.txtYrGroup.Location = New System.Drawing.Point(414, 4)
        Me.txtYrGroup.MaxLength = 20
        Me.txtYrGroup.Name = "txtYrGroup"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtYrGroup, 2)
        Me.txtYrGroup.ReadOnly = True
        Me.txtYrGroup.Size = New System.Drawing.Size(30, 21)
        Me.txtYrGroup.TabIndex = 0
        Me.txtYrGroup.TabStop = False
        UltraToolTipInfo13.ToolTipText = "Enter Pupil's Year Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtYrGroup, UltraToolTipInfo13)
        Me.txtYrGroup.Visible = False
        '
        'lblYrGroup
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblYrGroup.Appearance = Appearance14
        Me.lblYrGroup.Location = New System.Drawing.Point(365, 8)
        Me.lblYrGroup.Name = "lblYrGroup"
        Me.lblYrGroup.Size = New System.Drawing.Size(43, 16)
        Me.lblYrGroup.TabIndex = 99
        Me.lblYrGroup.Text = "Yr Grp:"
        Me.lblYrGroup.Visible = False
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.dgSchools)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(8, 237)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(400, 197)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Schools Attended by Pupil"
        '
        'dgSchools
        '
        Me.dgSchools.DataSource = Me.bsPupilSchool
        Me.dgSchools.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.EditorComponent = Me.cbxSchool
        UltraGridColumn2.Header.Caption = "School"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn2.Width = 259
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.Caption = "Start Date"
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Width = 75
        UltraGridColumn5.Header.Caption = "End Date"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 5
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8})
        Me.dgSchools.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgSchools.DisplayLayout.MaxBandDepth = 1
        Me.dgSchools.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgSchools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSchools.Location = New System.Drawing.Point(3, 16)
        Me.dgSchools.Name = "dgSchools"
        Me.dgSchools.Size = New System.Drawing.Size(394, 178)
        Me.dgSchools.TabIndex = 0
        Me.dgSchools.TabStop = False
        '
        'bsPupilSchool
        '
        Me.bsPupilSchool.DataSource = GetType(Tortenix.DataObject.Models.tblPupilSchool)
        '
        'pbxPhoto
        '
        Me.pbxPhoto.BackColor = System.Drawing.Color.Transparent
        Me.pbxPhoto.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPhoto.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.pbxPhoto.DrawBorderShadow = True
        Me.pbxPhoto.Location = New System.Drawing.Point(790, 30)
        Me.pbxPhoto.MaintainAspectRatio = False
        Me.pbxPhoto.Name = "pbxPhoto"
        Me.pbxPhoto.Size = New System.Drawing.Size(129, 130)
        Me.pbxPhoto.TabIndex = 0
        '
        'chkFreeSchoolMeals
        '
        Me.chkFreeSchoolMeals.Location = New System.Drawing.Point(687, 274)
        Me.chkFreeSchoolMeals.Name = "chkFreeSchoolMeals"
        Me.chkFreeSchoolMeals.Size = New System.Drawing.Size(118, 20)
        Me.chkFreeSchoolMeals.TabIndex = 23
        Me.chkFreeSchoolMeals.Text = "Free School Meals"
        UltraToolTipInfo4.ToolTipText = "Tick if this pupil recieves Free School Meals"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFreeSchoolMeals, UltraToolTipInfo4)
        '
        'btnExternalSearchUPID
        '
        Me.btnExternalSearchUPID.Location = New System.Drawing.Point(669, 214)
        Me.btnExternalSearchUPID.Name = "btnExternalSearchUPID"
        Me.btnExternalSearchUPID.Size = New System.Drawing.Size(24, 23)
        Me.btnExternalSearchUPID.TabIndex = 95
        Me.btnExternalSearchUPID.TabStop = False
        '
        'OptGender
        '
        Me.OptGender.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem4.DataValue = "M"
        ValueListItem4.DisplayText = "Male"
        ValueListItem3.DataValue = "F"
        ValueListItem3.DisplayText = "Female"
        Me.OptGender.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem3})
        Me.OptGender.Location = New System.Drawing.Point(462, 8)
        Me.OptGender.Name = "OptGender"
        Me.OptGender.Size = New System.Drawing.Size(105, 24)
        Me.OptGender.TabIndex = 5
        Me.OptGender.TabStop = False
        UltraToolTipInfo8.ToolTipText = "Is the pupil male or female"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.OptGender, UltraToolTipInfo8)
        '
        'lblParentHomeTelNo
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.lblParentHomeTelNo.Appearance = Appearance29
        Me.lblParentHomeTelNo.Location = New System.Drawing.Point(6, 93)
        Me.lblParentHomeTelNo.Name = "lblParentHomeTelNo"
        Me.lblParentHomeTelNo.Size = New System.Drawing.Size(85, 23)
        Me.lblParentHomeTelNo.TabIndex = 0
        Me.lblParentHomeTelNo.Text = "Home Phone:"
        '
        'btnDeletePhoto
        '
        Appearance33.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance33.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeletePhoto.Appearance = Appearance33
        Me.btnDeletePhoto.Location = New System.Drawing.Point(875, 6)
        Me.btnDeletePhoto.Name = "btnDeletePhoto"
        Me.btnDeletePhoto.Size = New System.Drawing.Size(28, 23)
        Me.btnDeletePhoto.TabIndex = 0
        Me.btnDeletePhoto.TabStop = False
        '
        'btnPhoto
        '
        Me.btnPhoto.Location = New System.Drawing.Point(844, 6)
        Me.btnPhoto.Name = "btnPhoto"
        Me.btnPhoto.Size = New System.Drawing.Size(29, 23)
        Me.btnPhoto.TabIndex = 0
        Me.btnPhoto.TabStop = False
        Me.btnPhoto.Text = "...."
        '
        'txtAddress
        '
        Me.txtAddress.AddressLine1 = Nothing
        Me.txtAddress.AddressLine2 = Nothing
        Me.txtAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtAddress.Country = "United Kingdom"
        Me.txtAddress.County = Nothing
        Me.txtAddress.Location = New System.Drawing.Point(522, 58)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PostCode = Nothing
        Me.txtAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtAddress.TabIndex = 10
        Me.txtAddress.Town = Nothing
        UltraToolTipInfo23.ToolTipText = "Enter Pupil's Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddress, UltraToolTipInfo23)
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(790, 13)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(99, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Photo:"
        '
        'lblFunding
        '
        Appearance32.TextHAlignAsString = "Right"
        Me.lblFunding.Appearance = Appearance32
        Me.lblFunding.Location = New System.Drawing.Point(421, 163)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(95, 23)
        Me.lblFunding.TabIndex = 0
        Me.lblFunding.Text = "Charge Category:"
        '
        'txtUniquePupilID
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtUniquePupilID, Tortenix.CoreV4.EnableType.None)
        Me.txtUniquePupilID.Location = New System.Drawing.Point(522, 215)
        Me.txtUniquePupilID.MaxLength = 50
        Me.txtUniquePupilID.Name = "txtUniquePupilID"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtUniquePupilID, 2)
        Me.txtUniquePupilID.Size = New System.Drawing.Size(144, 21)
        Me.txtUniquePupilID.TabIndex = 18
        UltraToolTipInfo39.ToolTipText = "Enter pupil's unique ID"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUniquePupilID, UltraToolTipInfo39)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpConsentDate4)
        Me.GroupBox1.Controls.Add(Me.dtpConsentDate2)
        Me.GroupBox1.Controls.Add(Me.dtpConsentDate3)
        Me.GroupBox1.Controls.Add(Me.dtpConsentDate1)
        Me.GroupBox1.Controls.Add(Me.lblConsentDate1)
        Me.GroupBox1.Controls.Add(Me.lblConsentDate4)
        Me.GroupBox1.Controls.Add(Me.lblConsentDate3)
        Me.GroupBox1.Controls.Add(Me.lblConsentDate2)
        Me.GroupBox1.Location = New System.Drawing.Point(522, 302)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 132)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Consent"
        '
        'dtpConsentDate4
        '
        Me.dtpConsentDate4.BackColor = System.Drawing.Color.Transparent
        Me.dtpConsentDate4.Checked = True
        Me.dtpConsentDate4.Location = New System.Drawing.Point(116, 100)
        Me.dtpConsentDate4.Name = "dtpConsentDate4"
        Me.dtpConsentDate4.Size = New System.Drawing.Size(126, 21)
        Me.dtpConsentDate4.TabIndex = 27
        Me.dtpConsentDate4.TabStop = False
        Me.dtpConsentDate4.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'dtpConsentDate2
        '
        Me.dtpConsentDate2.BackColor = System.Drawing.Color.Transparent
        Me.dtpConsentDate2.Checked = True
        Me.dtpConsentDate2.Location = New System.Drawing.Point(116, 46)
        Me.dtpConsentDate2.Name = "dtpConsentDate2"
        Me.dtpConsentDate2.Size = New System.Drawing.Size(126, 21)
        Me.dtpConsentDate2.TabIndex = 25
        Me.dtpConsentDate2.TabStop = False
        Me.dtpConsentDate2.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'dtpConsentDate3
        '
        Me.dtpConsentDate3.BackColor = System.Drawing.Color.Transparent
        Me.dtpConsentDate3.Checked = True
        Me.dtpConsentDate3.Location = New System.Drawing.Point(116, 73)
        Me.dtpConsentDate3.Name = "dtpConsentDate3"
        Me.dtpConsentDate3.Size = New System.Drawing.Size(126, 21)
        Me.dtpConsentDate3.TabIndex = 26
        Me.dtpConsentDate3.TabStop = False
        Me.dtpConsentDate3.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'dtpConsentDate1
        '
        Me.dtpConsentDate1.BackColor = System.Drawing.Color.Transparent
        Me.dtpConsentDate1.Checked = True
        Me.dtpConsentDate1.Location = New System.Drawing.Point(116, 19)
        Me.dtpConsentDate1.Name = "dtpConsentDate1"
        Me.dtpConsentDate1.Size = New System.Drawing.Size(126, 21)
        Me.dtpConsentDate1.TabIndex = 24
        Me.dtpConsentDate1.TabStop = False
        Me.dtpConsentDate1.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'lblConsentDate1
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblConsentDate1.Appearance = Appearance25
        Me.lblConsentDate1.Location = New System.Drawing.Point(9, 21)
        Me.lblConsentDate1.Name = "lblConsentDate1"
        Me.lblConsentDate1.Size = New System.Drawing.Size(100, 15)
        Me.lblConsentDate1.TabIndex = 91
        '
        'lblConsentDate4
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.lblConsentDate4.Appearance = Appearance26
        Me.lblConsentDate4.Location = New System.Drawing.Point(9, 102)
        Me.lblConsentDate4.Name = "lblConsentDate4"
        Me.lblConsentDate4.Size = New System.Drawing.Size(100, 15)
        Me.lblConsentDate4.TabIndex = 93
        '
        'lblConsentDate3
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.lblConsentDate3.Appearance = Appearance27
        Me.lblConsentDate3.Location = New System.Drawing.Point(9, 75)
        Me.lblConsentDate3.Name = "lblConsentDate3"
        Me.lblConsentDate3.Size = New System.Drawing.Size(100, 15)
        Me.lblConsentDate3.TabIndex = 95
        '
        'lblConsentDate2
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblConsentDate2.Appearance = Appearance28
        Me.lblConsentDate2.Location = New System.Drawing.Point(9, 48)
        Me.lblConsentDate2.Name = "lblConsentDate2"
        Me.lblConsentDate2.Size = New System.Drawing.Size(100, 15)
        Me.lblConsentDate2.TabIndex = 97
        '
        'cbxFunding
        '
        Me.cbxFunding.Location = New System.Drawing.Point(522, 159)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(195, 22)
        Me.cbxFunding.TabIndex = 15
        UltraToolTipInfo46.ToolTipText = "Select charge category from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo46)
        '
        'cbxEthnicGroup
        '
        Me.cbxEthnicGroup.Location = New System.Drawing.Point(522, 186)
        Me.cbxEthnicGroup.Name = "cbxEthnicGroup"
        Me.cbxEthnicGroup.Size = New System.Drawing.Size(195, 22)
        Me.cbxEthnicGroup.TabIndex = 17
        Me.cbxEthnicGroup.TabStop = False
        UltraToolTipInfo17.ToolTipText = "Select Ethic group from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxEthnicGroup, UltraToolTipInfo17)
        '
        'dtpDOB
        '
        Me.dtpDOB.BackColor = System.Drawing.Color.Transparent
        Me.dtpDOB.Checked = True
        Me.dtpDOB.Location = New System.Drawing.Point(152, 4)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.Size = New System.Drawing.Size(126, 25)
        Me.dtpDOB.TabIndex = 4
        Me.dtpDOB.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Enter Pupil's Date Of Birth"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDOB, UltraToolTipInfo5)
        Me.dtpDOB.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'chkAdult
        '
        Me.chkAdult.Location = New System.Drawing.Point(65, 3)
        Me.chkAdult.Name = "chkAdult"
        Me.chkAdult.Size = New System.Drawing.Size(56, 25)
        Me.chkAdult.TabIndex = 2
        Me.chkAdult.Text = "Adult"
        UltraToolTipInfo18.ToolTipText = "Tick if this pupil is an Adult"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAdult, UltraToolTipInfo18)
        '
        'btnEMS
        '
        Me.btnEMS.Location = New System.Drawing.Point(720, 186)
        Me.btnEMS.Name = "btnEMS"
        Me.btnEMS.Size = New System.Drawing.Size(51, 23)
        Me.btnEMS.TabIndex = 0
        Me.btnEMS.TabStop = False
        Me.btnEMS.Text = "Search"
        '
        'lblUniquePupilID
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblUniquePupilID.Appearance = Appearance16
        Me.lblUniquePupilID.Location = New System.Drawing.Point(430, 219)
        Me.lblUniquePupilID.Name = "lblUniquePupilID"
        Me.lblUniquePupilID.Size = New System.Drawing.Size(86, 23)
        Me.lblUniquePupilID.TabIndex = 0
        Me.lblUniquePupilID.Text = "Unique Pupil ID:"
        '
        'Label7
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.Label7.Appearance = Appearance19
        Me.Label7.Location = New System.Drawing.Point(6, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 23)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Pupil Email:"
        '
        'lblDOB
        '
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblDOB.Appearance = Appearance21
        Me.lblDOB.Location = New System.Drawing.Point(120, 3)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(44, 25)
        Me.lblDOB.TabIndex = 3
        Me.lblDOB.Text = "DOB:"
        '
        'Label8
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.Label8.Appearance = Appearance23
        Me.Label8.Location = New System.Drawing.Point(6, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 23)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Pupil Mobile:"
        '
        'lblSENNumber
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.lblSENNumber.Appearance = Appearance24
        Me.lblSENNumber.Location = New System.Drawing.Point(513, 245)
        Me.lblSENNumber.Name = "lblSENNumber"
        Me.lblSENNumber.Size = New System.Drawing.Size(54, 23)
        Me.lblSENNumber.TabIndex = 0
        Me.lblSENNumber.Text = "Number:"
        Me.lblSENNumber.Visible = False
        '
        'txtHomePhone
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtHomePhone, Tortenix.CoreV4.EnableType.None)
        Me.txtHomePhone.Location = New System.Drawing.Point(97, 90)
        Me.txtHomePhone.MaxLength = 20
        Me.txtHomePhone.Name = "txtHomePhone"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtHomePhone, 2)
        Me.txtHomePhone.Size = New System.Drawing.Size(118, 21)
        Me.txtHomePhone.TabIndex = 8
        UltraToolTipInfo9.ToolTipText = "Enter Pupil's Home Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtHomePhone, UltraToolTipInfo9)
        '
        'lblAddress
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance18
        Me.lblAddress.Location = New System.Drawing.Point(430, 59)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(86, 23)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        '
        'txtPupilEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPupilEmail, Tortenix.CoreV4.EnableType.None)
        Me.txtPupilEmail.Location = New System.Drawing.Point(97, 36)
        Me.txtPupilEmail.MaxLength = 150
        Me.txtPupilEmail.Name = "txtPupilEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPupilEmail, 2)
        Me.txtPupilEmail.Size = New System.Drawing.Size(222, 21)
        Me.txtPupilEmail.TabIndex = 6
        UltraToolTipInfo6.ToolTipText = "Enter Pupil Email"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilEmail, UltraToolTipInfo6)
        '
        'txtSen
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSen, Tortenix.CoreV4.EnableType.None)
        Me.txtSen.Location = New System.Drawing.Point(572, 241)
        Me.txtSen.MaxLength = 4
        Me.txtSen.Name = "txtSen"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSen, 2)
        Me.txtSen.Size = New System.Drawing.Size(121, 21)
        Me.txtSen.TabIndex = 20
        UltraToolTipInfo11.ToolTipText = "Enter pupil's SEN Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSen, UltraToolTipInfo11)
        Me.txtSen.Visible = False
        '
        'txtPupilMobile
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPupilMobile, Tortenix.CoreV4.EnableType.None)
        Me.txtPupilMobile.Location = New System.Drawing.Point(97, 63)
        Me.txtPupilMobile.MaxLength = 20
        Me.txtPupilMobile.Name = "txtPupilMobile"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPupilMobile, 2)
        Me.txtPupilMobile.Size = New System.Drawing.Size(118, 21)
        Me.txtPupilMobile.TabIndex = 7
        UltraToolTipInfo19.ToolTipText = "Enter Pupil Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilMobile, UltraToolTipInfo19)
        '
        'TabTuition
        '
        Me.TabTuition.Controls.Add(Me.TortenixPupilTuition1)
        Me.TabTuition.Location = New System.Drawing.Point(1, 23)
        Me.TabTuition.Name = "TabTuition"
        Me.TabTuition.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilTuition1
        '
        Me.TortenixPupilTuition1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilTuition1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilTuition1.Name = "TortenixPupilTuition1"
        Me.TortenixPupilTuition1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilTuition1.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixEvents1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixEvents1
        '
        Me.TortenixEvents1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixEvents1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixEvents1.Name = "TortenixEvents1"
        Me.TortenixEvents1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixEvents1.TabIndex = 0
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TortenixPupilApplication1)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilApplication1
        '
        Me.TortenixPupilApplication1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilApplication1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilApplication1.Name = "TortenixPupilApplication1"
        Me.TortenixPupilApplication1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilApplication1.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.TortenixPupilSubscription2)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilSubscription2
        '
        Me.TortenixPupilSubscription2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilSubscription2.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilSubscription2.Name = "TortenixPupilSubscription2"
        Me.TortenixPupilSubscription2.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilSubscription2.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixPupilWaitingList2)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilWaitingList2
        '
        Me.TortenixPupilWaitingList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilWaitingList2.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilWaitingList2.Name = "TortenixPupilWaitingList2"
        Me.TortenixPupilWaitingList2.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilWaitingList2.TabIndex = 0
        '
        'TabGroup
        '
        Me.TabGroup.Controls.Add(Me.TortenixPupilGroup2)
        Me.TabGroup.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabGroup.Name = "TabGroup"
        Me.TabGroup.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilGroup2
        '
        Me.TortenixPupilGroup2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilGroup2.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilGroup2.Name = "TortenixPupilGroup2"
        Me.TortenixPupilGroup2.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilGroup2.TabIndex = 0
        '
        'TabHireDetails
        '
        Me.TabHireDetails.Controls.Add(Me.TortenixResourceHireLoan1)
        Me.TabHireDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabHireDetails.Name = "TabHireDetails"
        Me.TabHireDetails.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixResourceHireLoan1
        '
        Me.TortenixResourceHireLoan1.CurrentHiresOnly = False
        Me.TortenixResourceHireLoan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceHireLoan1.HasChanges = False
        Me.TortenixResourceHireLoan1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceHireLoan1.Name = "TortenixResourceHireLoan1"
        Me.TortenixResourceHireLoan1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixResourceHireLoan1.TabIndex = 0
        '
        'TabExams
        '
        Me.TabExams.Controls.Add(Me.TortenixExam1)
        Me.TabExams.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabExams.Name = "TabExams"
        Me.TabExams.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixExam1
        '
        Me.TortenixExam1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixExam1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixExam1.Name = "TortenixExam1"
        Me.TortenixExam1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixExam1.TabIndex = 0
        '
        'TabPayers
        '
        Me.TabPayers.Controls.Add(Me.TortenixPupilPayerList2)
        Me.TabPayers.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabPayers.Name = "TabPayers"
        Me.TabPayers.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilPayerList2
        '
        Me.TortenixPupilPayerList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilPayerList2.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilPayerList2.Name = "TortenixPupilPayerList2"
        Me.TortenixPupilPayerList2.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilPayerList2.TabIndex = 0
        '
        'TabCorrespondence
        '
        Me.TabCorrespondence.Controls.Add(Me.TortenixCorrespondence1)
        Me.TabCorrespondence.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabCorrespondence.Name = "TabCorrespondence"
        Me.TabCorrespondence.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixCorrespondence1
        '
        Me.TortenixCorrespondence1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixCorrespondence1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixCorrespondence1.Name = "TortenixCorrespondence1"
        Me.TortenixCorrespondence1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixCorrespondence1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixUserPublishProfile1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixUserPublishProfile1
        '
        Me.TortenixUserPublishProfile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserPublishProfile1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserPublishProfile1.Name = "TortenixUserPublishProfile1"
        Me.TortenixUserPublishProfile1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixUserPublishProfile1.TabIndex = 0
        '
        'TabNotes
        '
        Me.TabNotes.Controls.Add(Me.txtNotes)
        Me.TabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabNotes.Name = "TabNotes"
        Me.TabNotes.Size = New System.Drawing.Size(1020, 441)
        '
        'txtNotes
        '
        Me.txtNotes.AutoFitPastedImages = False
        Me.txtNotes.DegradePastedImages = False
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.PlainText = ""
        Me.txtNotes.RTFText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Microsoft Sans " & _
    "Serif Western;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\sl240\slmult1\lang2057\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtNotes.Size = New System.Drawing.Size(1020, 441)
        Me.txtNotes.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Manual
        Me.txtNotes.TabIndex = 0
        '
        'TabMedical
        '
        Me.TabMedical.Controls.Add(Me.txtMedicalNotes)
        Me.TabMedical.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabMedical.Name = "TabMedical"
        Me.TabMedical.Size = New System.Drawing.Size(1020, 441)
        '
        'txtMedicalNotes
        '
        Me.txtMedicalNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMedicalNotes, Tortenix.CoreV4.EnableType.None)
        Me.txtMedicalNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtMedicalNotes.Multiline = True
        Me.txtMedicalNotes.Name = "txtMedicalNotes"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMedicalNotes, 2)
        Me.txtMedicalNotes.Size = New System.Drawing.Size(1020, 441)
        Me.txtMedicalNotes.TabIndex = 1
        '
        'TabDiaetary
        '
        Me.TabDiaetary.Controls.Add(Me.txtDietaryNeeds)
        Me.TabDiaetary.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabDiaetary.Name = "TabDiaetary"
        Me.TabDiaetary.Size = New System.Drawing.Size(1020, 441)
        '
        'txtDietaryNeeds
        '
        Me.txtDietaryNeeds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDietaryNeeds, Tortenix.CoreV4.EnableType.None)
        Me.txtDietaryNeeds.Location = New System.Drawing.Point(0, 0)
        Me.txtDietaryNeeds.Multiline = True
        Me.txtDietaryNeeds.Name = "txtDietaryNeeds"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDietaryNeeds, 2)
        Me.txtDietaryNeeds.Size = New System.Drawing.Size(1020, 441)
        Me.txtDietaryNeeds.TabIndex = 0
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.TortenixPupilReport1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(1020, 441)
        '
        'TortenixPupilReport1
        '
        Me.TortenixPupilReport1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilReport1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilReport1.Name = "TortenixPupilReport1"
        Me.TortenixPupilReport1.Size = New System.Drawing.Size(1020, 441)
        Me.TortenixPupilReport1.TabIndex = 0
        '
        'tbSchools
        '
        Me.tbSchools.DesignerFlags = 1
        Me.tbSchools.ImageListSmall = Me.ImageList1
        Me.tbSchools.ShowFullMenusDelay = 500
        UltraToolbar1_Toolbars_Dock_Area_Left.DockedColumn = 0
        UltraToolbar1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        UltraToolbar1_Toolbars_Dock_Area_Left.DockedRow = 0
        UltraToolbar1_Toolbars_Dock_Area_Left.FloatingLocation = New System.Drawing.Point(153, 436)
        UltraToolbar1_Toolbars_Dock_Area_Left.FloatingSize = New System.Drawing.Size(44, 22)
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar1_Toolbars_Dock_Area_Left.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool11})
        UltraToolbar1_Toolbars_Dock_Area_Left.Text = "tbSchool"
        UltraToolbar1_Toolbars_Dock_Area_Left.Visible = False
        Me.tbSchools.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1_Toolbars_Dock_Area_Left})
        Appearance31.Image = My.Resources.Resources.School32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        ButtonTool10.SharedPropsInternal.Caption = "New School"
        Appearance30.Image = My.Resources.Resources.Delete32
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance30
        ButtonTool12.SharedPropsInternal.Caption = "Remove School"
        PopupMenuTool3.SharedPropsInternal.Caption = "PopupMenuSchools"
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, ButtonTool14})
        Me.tbSchools.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool12, PopupMenuTool3})
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'TabSchools
        '
        Me.TabSchools.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabSchools.Name = "TabSchools"
        Me.TabSchools.Size = New System.Drawing.Size(941, 380)
        '
        'cbxActivity
        '
        Me.cbxActivity.Location = New System.Drawing.Point(426, 175)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivity.TabIndex = 14
        Me.cbxActivity.Visible = False
        '
        'tabApplications
        '
        Me.tabApplications.Controls.Add(Me.cbxActivity)
        Me.tabApplications.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabApplications.Name = "tabApplications"
        Me.tabApplications.Size = New System.Drawing.Size(1105, 509)
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDetail)
        Me.TabControl1.Controls.Add(Me.TabTuition)
        Me.TabControl1.Controls.Add(Me.TabGroup)
        Me.TabControl1.Controls.Add(Me.TabHireDetails)
        Me.TabControl1.Controls.Add(Me.TabExams)
        Me.TabControl1.Controls.Add(Me.TabPayers)
        Me.TabControl1.Controls.Add(Me.TabCorrespondence)
        Me.TabControl1.Controls.Add(Me.TabNotes)
        Me.TabControl1.Controls.Add(Me.TabMedical)
        Me.TabControl1.Controls.Add(Me.TabDiaetary)
        Me.TabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.TabControl1.Location = New System.Drawing.Point(8, 41)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabControl1.Size = New System.Drawing.Size(1024, 467)
        Me.TabControl1.TabIndex = 0
        UltraTab1.Key = "Detail"
        UltraTab1.TabPage = Me.TabDetail
        UltraTab1.Text = "Detail"
        UltraTab2.Key = "Tuition"
        UltraTab2.TabPage = Me.TabTuition
        UltraTab2.Text = "Tuition"
        UltraTab3.Key = "Events"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Events"
        UltraTab4.Key = "Application"
        UltraTab4.TabPage = Me.UltraTabPageControl5
        UltraTab4.Text = "Applications"
        UltraTab5.Key = "Subscriptions"
        UltraTab5.TabPage = Me.UltraTabPageControl4
        UltraTab5.Text = "Subscriptions"
        UltraTab6.Key = "WaitingList"
        UltraTab6.TabPage = Me.UltraTabPageControl3
        UltraTab6.Text = "Wait List"
        UltraTab7.Key = "Groups"
        UltraTab7.TabPage = Me.TabGroup
        UltraTab7.Text = "Groups"
        UltraTab8.Key = "HireLoan"
        UltraTab8.TabPage = Me.TabHireDetails
        UltraTab8.Text = "Hire"
        UltraTab9.Key = "Exams"
        UltraTab9.TabPage = Me.TabExams
        UltraTab9.Text = "Exams"
        UltraTab10.Key = "PupilPayers"
        UltraTab10.TabPage = Me.TabPayers
        UltraTab10.Text = "Payers"
        UltraTab11.Key = "Correspondence"
        UltraTab11.TabPage = Me.TabCorrespondence
        UltraTab11.Text = "Correspondence"
        UltraTab12.Key = "Profile"
        UltraTab12.TabPage = Me.UltraTabPageControl2
        UltraTab12.Text = "Profile"
        UltraTab13.Key = "Notes"
        UltraTab13.TabPage = Me.TabNotes
        UltraTab13.Text = "Notes"
        UltraTab14.Key = "Medical"
        UltraTab14.TabPage = Me.TabMedical
        UltraTab14.Text = "Medical"
        UltraTab15.Key = "Dietary"
        UltraTab15.TabPage = Me.TabDiaetary
        UltraTab15.Text = "Dietary"
        UltraTab16.Key = "Reports"
        UltraTab16.TabPage = Me.UltraTabPageControl6
        UltraTab16.Text = "Reports"
        Me.TabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16})
        Me.TabControl1.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1020, 441)
        '
        'lblPupil
        '
        Me.lblPupil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPupil.Location = New System.Drawing.Point(33, 12)
        Me.lblPupil.Name = "lblPupil"
        Me.lblPupil.Size = New System.Drawing.Size(67, 23)
        Me.lblPupil.TabIndex = 0
        Me.lblPupil.Text = "Pupil Name:"
        '
        'mnuSchoolDelete
        '
        Me.mnuSchoolDelete.Index = -1
        Me.mnuSchoolDelete.Text = ""
        '
        'mnuAmendTuition
        '
        Me.mnuAmendTuition.Index = -1
        Me.mnuAmendTuition.Text = ""
        '
        'mnuChangeAssessment
        '
        Me.mnuChangeAssessment.Index = -1
        Me.mnuChangeAssessment.Text = ""
        '
        'mnuTerminateTuition
        '
        Me.mnuTerminateTuition.Index = -1
        Me.mnuTerminateTuition.Text = ""
        '
        'mnuRemoveTuition
        '
        Me.mnuRemoveTuition.Index = -1
        Me.mnuRemoveTuition.Text = ""
        '
        'mnuTBBDisplay
        '
        Me.mnuTBBDisplay.Index = -1
        Me.mnuTBBDisplay.Text = ""
        '
        'mnuTBBTrialLetter
        '
        Me.mnuTBBTrialLetter.Index = -1
        Me.mnuTBBTrialLetter.Text = ""
        '
        'mnuTBBReminderLetter
        '
        Me.mnuTBBReminderLetter.Index = -1
        Me.mnuTBBReminderLetter.Text = ""
        '
        'mnuTBBCreditDocuments
        '
        Me.mnuTBBCreditDocuments.Index = -1
        Me.mnuTBBCreditDocuments.Text = ""
        '
        'txtPupilName
        '
        Me.txtPupilName.AllowSwitch = False
        Me.txtPupilName.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPupilName, Tortenix.CoreV4.EnableType.None)
        Me.txtPupilName.FirstName = Nothing
        Me.txtPupilName.LastName = Nothing
        Me.txtPupilName.Location = New System.Drawing.Point(106, 12)
        Me.txtPupilName.MiddleName = Nothing
        Me.txtPupilName.Name = "txtPupilName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPupilName, 2)
        Me.txtPupilName.PupilDOBRequiredForExternalLookup = False
        Me.txtPupilName.Size = New System.Drawing.Size(250, 22)
        Me.txtPupilName.TabIndex = 1
        Me.txtPupilName.Title = Nothing
        UltraToolTipInfo24.ToolTipText = "Enter Pupil Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo24)
        Me.txtPupilName.UseExternalLookup = False
        Me.txtPupilName.UseTitle = False
        '
        'UltraDockManager1
        '
        Me.UltraDockManager1.HostControl = Me
        '
        '_frmRecordCardBaseUnpinnedTabAreaLeft
        '
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 164)
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.Name = "_frmRecordCardBaseUnpinnedTabAreaLeft"
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.Owner = Me.UltraDockManager1
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 511)
        InboxControlStyler1.SetStyleSettings(Me._frmRecordCardBaseUnpinnedTabAreaLeft, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me._frmRecordCardBaseUnpinnedTabAreaLeft.TabIndex = 10
        '
        '_frmRecordCardBaseUnpinnedTabAreaRight
        '
        Me._frmRecordCardBaseUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._frmRecordCardBaseUnpinnedTabAreaRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._frmRecordCardBaseUnpinnedTabAreaRight.Location = New System.Drawing.Point(1038, 164)
        Me._frmRecordCardBaseUnpinnedTabAreaRight.Name = "_frmRecordCardBaseUnpinnedTabAreaRight"
        Me._frmRecordCardBaseUnpinnedTabAreaRight.Owner = Me.UltraDockManager1
        Me._frmRecordCardBaseUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 511)
        InboxControlStyler1.SetStyleSettings(Me._frmRecordCardBaseUnpinnedTabAreaRight, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me._frmRecordCardBaseUnpinnedTabAreaRight.TabIndex = 11
        '
        '_frmRecordCardBaseUnpinnedTabAreaTop
        '
        Me._frmRecordCardBaseUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._frmRecordCardBaseUnpinnedTabAreaTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._frmRecordCardBaseUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 164)
        Me._frmRecordCardBaseUnpinnedTabAreaTop.Name = "_frmRecordCardBaseUnpinnedTabAreaTop"
        Me._frmRecordCardBaseUnpinnedTabAreaTop.Owner = Me.UltraDockManager1
        Me._frmRecordCardBaseUnpinnedTabAreaTop.Size = New System.Drawing.Size(1038, 0)
        InboxControlStyler1.SetStyleSettings(Me._frmRecordCardBaseUnpinnedTabAreaTop, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me._frmRecordCardBaseUnpinnedTabAreaTop.TabIndex = 12
        '
        '_frmRecordCardBaseUnpinnedTabAreaBottom
        '
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 675)
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.Name = "_frmRecordCardBaseUnpinnedTabAreaBottom"
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.Owner = Me.UltraDockManager1
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.Size = New System.Drawing.Size(1038, 0)
        InboxControlStyler1.SetStyleSettings(Me._frmRecordCardBaseUnpinnedTabAreaBottom, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me._frmRecordCardBaseUnpinnedTabAreaBottom.TabIndex = 13
        '
        '_frmRecordCardBaseAutoHideControl
        '
        Me._frmRecordCardBaseAutoHideControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._frmRecordCardBaseAutoHideControl.Location = New System.Drawing.Point(688, 156)
        Me._frmRecordCardBaseAutoHideControl.Name = "_frmRecordCardBaseAutoHideControl"
        Me._frmRecordCardBaseAutoHideControl.Owner = Me.UltraDockManager1
        Me._frmRecordCardBaseAutoHideControl.Size = New System.Drawing.Size(310, 398)
        InboxControlStyler1.SetStyleSettings(Me._frmRecordCardBaseAutoHideControl, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me._frmRecordCardBaseAutoHideControl.TabIndex = 14
        '
        'lblCurrentSchool
        '
        Me.lblCurrentSchool.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrentSchool.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCurrentSchool.Location = New System.Drawing.Point(581, 12)
        Me.lblCurrentSchool.Name = "lblCurrentSchool"
        Me.lblCurrentSchool.Size = New System.Drawing.Size(445, 23)
        Me.lblCurrentSchool.TabIndex = 0
        Me.lblCurrentSchool.Text = "Attending :"
        '
        'TortenixPupilSubscription1
        '
        Me.TortenixPupilSubscription1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilSubscription1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilSubscription1.Name = "TortenixPupilSubscription1"
        Me.TortenixPupilSubscription1.Size = New System.Drawing.Size(1004, 430)
        Me.TortenixPupilSubscription1.TabIndex = 0
        '
        'TortenixPupilWaitingList1
        '
        Me.TortenixPupilWaitingList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilWaitingList1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilWaitingList1.Name = "TortenixPupilWaitingList1"
        Me.TortenixPupilWaitingList1.Size = New System.Drawing.Size(1004, 430)
        Me.TortenixPupilWaitingList1.TabIndex = 0
        '
        'TortenixPupilGroup1
        '
        Me.TortenixPupilGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilGroup1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPupilGroup1.Name = "TortenixPupilGroup1"
        Me.TortenixPupilGroup1.Size = New System.Drawing.Size(1004, 430)
        Me.TortenixPupilGroup1.TabIndex = 0
        '
        'lblPupilNo
        '
        Me.lblPupilNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPupilNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPupilNo.Location = New System.Drawing.Point(451, 12)
        Me.lblPupilNo.Name = "lblPupilNo"
        Me.lblPupilNo.Size = New System.Drawing.Size(124, 23)
        Me.lblPupilNo.TabIndex = 2
        Me.lblPupilNo.Text = "Pupil No :"
        '
        'frmPupil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1038, 700)
        Me.Controls.Add(Me._frmRecordCardBaseAutoHideControl)
        Me.Controls.Add(Me._frmRecordCardBaseUnpinnedTabAreaTop)
        Me.Controls.Add(Me._frmRecordCardBaseUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._frmRecordCardBaseUnpinnedTabAreaRight)
        Me.Controls.Add(Me._frmRecordCardBaseUnpinnedTabAreaLeft)
        Me.Name = "frmPupil"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pupils"
        Me.Controls.SetChildIndex(Me._frmRecordCardBaseUnpinnedTabAreaLeft, 0)
        Me.Controls.SetChildIndex(Me._frmRecordCardBaseUnpinnedTabAreaRight, 0)
        Me.Controls.SetChildIndex(Me._frmRecordCardBaseUnpinnedTabAreaBottom, 0)
        Me.Controls.SetChildIndex(Me._frmRecordCardBaseUnpinnedTabAreaTop, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.Controls.SetChildIndex(Me._frmRecordCardBaseAutoHideControl, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDetail.ResumeLayout(False)
        Me.TabDetail.PerformLayout()
        CType(Me.chkDisability, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxParentDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxParentDetails.ResumeLayout(False)
        Me.gbxParentDetails.PerformLayout()
        CType(Me.cbxParent2RelationshipType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxParent1RelationshipType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParent1Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParent2Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEthnicGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmergencyContactNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLookedAfterChild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYrGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.dgSchools, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFreeSchoolMeals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptGender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUniquePupilID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEthnicGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHomePhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilMobile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabTuition.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.TabGroup.ResumeLayout(False)
        Me.TabHireDetails.ResumeLayout(False)
        Me.TabExams.ResumeLayout(False)
        Me.TabPayers.ResumeLayout(False)
        Me.TabCorrespondence.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.TabNotes.ResumeLayout(False)
        Me.TabMedical.ResumeLayout(False)
        Me.TabMedical.PerformLayout()
        CType(Me.txtMedicalNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDiaetary.ResumeLayout(False)
        Me.TabDiaetary.PerformLayout()
        CType(Me.txtDietaryNeeds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        CType(Me.tbSchools, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabApplications.ResumeLayout(False)
        Me.tabApplications.PerformLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.dvPupilsAttending, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
