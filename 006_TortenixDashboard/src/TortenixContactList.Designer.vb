<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactList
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContact", -1)
        Dim UltraGridColumn223 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isUser")
        Dim UltraGridColumn224 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isDebtor")
        Dim UltraGridColumn225 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isCreditor")
        Dim UltraGridColumn226 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isSchool")
        Dim UltraGridColumn227 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isCentre")
        Dim UltraGridColumn228 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isTeacher")
        Dim UltraGridColumn229 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isParentGuardian")
        Dim UltraGridColumn230 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isProspect")
        Dim UltraGridColumn231 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGeneralContact")
        Dim UltraGridColumn232 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isPupil")
        Dim UltraGridColumn233 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isEmployee")
        Dim UltraGridColumn234 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isBank")
        Dim UltraGridColumn235 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isNTD")
        Dim UltraGridColumn236 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isNTC")
        Dim UltraGridColumn237 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isRepairer")
        Dim UltraGridColumn238 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGroup")
        Dim UltraGridColumn239 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGovernor")
        Dim UltraGridColumn240 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn241 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Address")
        Dim UltraGridColumn242 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardDsc")
        Dim UltraGridColumn243 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardID")
        Dim UltraGridColumn244 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardIDColumnName")
        Dim UltraGridColumn245 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn246 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentContactID")
        Dim UltraGridColumn247 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn248 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Individual")
        Dim UltraGridColumn249 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim UltraGridColumn250 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn251 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MiddleName")
        Dim UltraGridColumn252 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn253 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KnownAs")
        Dim UltraGridColumn254 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Email")
        Dim UltraGridColumn255 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WebSiteURL")
        Dim UltraGridColumn256 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine1")
        Dim UltraGridColumn257 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine2")
        Dim UltraGridColumn258 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mobile1")
        Dim UltraGridColumn259 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mobile2")
        Dim UltraGridColumn260 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FaxNo")
        Dim UltraGridColumn261 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn262 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn263 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn264 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn265 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PostCode")
        Dim UltraGridColumn266 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Country")
        Dim UltraGridColumn267 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Position", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn268 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreatedDate")
        Dim UltraGridColumn269 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactCategory")
        Dim UltraGridColumn270 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn271 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Photo")
        Dim UltraGridColumn272 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Archive")
        Dim UltraGridColumn273 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOB")
        Dim UltraGridColumn274 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ZendevioContactID")
        Dim UltraGridColumn275 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BusinessType")
        Dim UltraGridColumn276 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("JobRole")
        Dim UltraGridColumn277 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlanByCustomerContactID")
        Dim UltraGridColumn278 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlanByVenueContactID")
        Dim UltraGridColumn279 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBank")
        Dim UltraGridColumn280 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBusinessType")
        Dim UltraGridColumn281 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCalendarExcludeDates")
        Dim UltraGridColumn282 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCentreByCentreID")
        Dim UltraGridColumn283 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCentreByManager")
        Dim UltraGridColumn284 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblJobRole")
        Dim UltraGridColumn285 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivities")
        Dim UltraGridColumn286 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactAssociationByParentContactID")
        Dim UltraGridColumn287 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactAssociationByChildContactID")
        Dim UltraGridColumn288 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactDocuments")
        Dim UltraGridColumn289 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactListMembers")
        Dim UltraGridColumn290 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactPublishProfiles")
        Dim UltraGridColumn291 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCreditor")
        Dim UltraGridColumn292 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn293 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryEventActivities")
        Dim UltraGridColumn294 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryTeachers")
        Dim UltraGridColumn295 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryPupils")
        Dim UltraGridColumn296 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryUsers")
        Dim UltraGridColumn297 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEmployee")
        Dim UltraGridColumn298 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegates")
        Dim UltraGridColumn299 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedules")
        Dim UltraGridColumn300 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGovernor")
        Dim UltraGridColumn301 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn302 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblNTC")
        Dim UltraGridColumn303 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblNTD")
        Dim UltraGridColumn304 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLines")
        Dim UltraGridColumn305 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitionLines")
        Dim UltraGridColumn306 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProspectus")
        Dim UltraGridColumn307 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilByPupilID")
        Dim UltraGridColumn308 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilByParent1ContactID")
        Dim UltraGridColumn309 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilByParent2ContactID")
        Dim UltraGridColumn310 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim UltraGridColumn311 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvisions")
        Dim UltraGridColumn312 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilWaitingLists")
        Dim UltraGridColumn313 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRepairer")
        Dim UltraGridColumn314 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceApplications")
        Dim UltraGridColumn315 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoans")
        Dim UltraGridColumn316 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBySchoolID")
        Dim UltraGridColumn317 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolByPrimaryContactID")
        Dim UltraGridColumn318 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBySecondaryContactID")
        Dim UltraGridColumn319 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolByThirdContactID")
        Dim UltraGridColumn320 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSMSLogs")
        Dim UltraGridColumn321 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn322 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim UltraGridColumn323 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRooms")
        Dim UltraGridColumn324 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityByContactID")
        Dim UltraGridColumn325 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityByAccountID")
        Dim UltraGridColumn326 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Ribbon As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Contacts")
        Dim RibbonGroup21 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Contacts")
        Dim AddContactAll As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddContact")
        Dim RemoveContactAll As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveContact")
        Dim EditContactAll As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditContact")
        Dim AddContact As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddContact")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RemoveContact As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveContact")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditContact As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditContact")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxJobRole = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixSchoolContacts_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgContacts = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsContacts = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbContacts = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.cbxJobRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxJobRole
        '
        Me.cbxJobRole.LimitToList = True
        Me.cbxJobRole.Location = New System.Drawing.Point(449, 248)
        Me.cbxJobRole.Name = "cbxJobRole"
        Me.cbxJobRole.Size = New System.Drawing.Size(223, 22)
        Me.cbxJobRole.TabIndex = 74
        Me.cbxJobRole.Visible = False
        '
        'TortenixSchoolContacts_Fill_Panel
        '
        Me.TortenixSchoolContacts_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixSchoolContacts_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixSchoolContacts_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixSchoolContacts_Fill_Panel.Name = "TortenixSchoolContacts_Fill_Panel"
        Me.TortenixSchoolContacts_Fill_Panel.Size = New System.Drawing.Size(1120, 357)
        Me.TortenixSchoolContacts_Fill_Panel.TabIndex = 0
        '
        'dgContacts
        '
        Me.dgContacts.DataSource = Me.bsContacts
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContacts.DisplayLayout.Appearance = Appearance32
        Me.dgContacts.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn223.Header.VisiblePosition = 0
        UltraGridColumn223.Hidden = True
        UltraGridColumn224.Header.VisiblePosition = 1
        UltraGridColumn224.Hidden = True
        UltraGridColumn225.Header.VisiblePosition = 2
        UltraGridColumn225.Hidden = True
        UltraGridColumn226.Header.VisiblePosition = 3
        UltraGridColumn226.Hidden = True
        UltraGridColumn227.Header.VisiblePosition = 4
        UltraGridColumn227.Hidden = True
        UltraGridColumn228.Header.VisiblePosition = 5
        UltraGridColumn228.Hidden = True
        UltraGridColumn229.Header.VisiblePosition = 6
        UltraGridColumn229.Hidden = True
        UltraGridColumn230.Header.VisiblePosition = 7
        UltraGridColumn230.Hidden = True
        UltraGridColumn231.Header.VisiblePosition = 8
        UltraGridColumn231.Hidden = True
        UltraGridColumn232.Header.VisiblePosition = 9
        UltraGridColumn232.Hidden = True
        UltraGridColumn233.Header.VisiblePosition = 10
        UltraGridColumn233.Hidden = True
        UltraGridColumn234.Header.VisiblePosition = 11
        UltraGridColumn234.Hidden = True
        UltraGridColumn235.Header.VisiblePosition = 12
        UltraGridColumn235.Hidden = True
        UltraGridColumn236.Header.VisiblePosition = 13
        UltraGridColumn236.Hidden = True
        UltraGridColumn237.Header.VisiblePosition = 14
        UltraGridColumn237.Hidden = True
        UltraGridColumn238.Header.VisiblePosition = 16
        UltraGridColumn238.Hidden = True
        UltraGridColumn239.Header.VisiblePosition = 17
        UltraGridColumn239.Hidden = True
        UltraGridColumn240.Header.VisiblePosition = 18
        UltraGridColumn240.Width = 167
        UltraGridColumn241.Header.VisiblePosition = 28
        UltraGridColumn242.Header.VisiblePosition = 15
        UltraGridColumn242.Hidden = True
        UltraGridColumn243.Header.VisiblePosition = 20
        UltraGridColumn243.Hidden = True
        UltraGridColumn244.Header.VisiblePosition = 22
        UltraGridColumn244.Hidden = True
        UltraGridColumn245.Header.VisiblePosition = 19
        UltraGridColumn245.Hidden = True
        UltraGridColumn246.Header.VisiblePosition = 21
        UltraGridColumn246.Hidden = True
        UltraGridColumn247.Header.VisiblePosition = 25
        UltraGridColumn247.Hidden = True
        UltraGridColumn248.Header.VisiblePosition = 24
        UltraGridColumn248.Hidden = True
        UltraGridColumn249.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn249.Header.VisiblePosition = 26
        UltraGridColumn249.Hidden = True
        UltraGridColumn249.Width = 48
        UltraGridColumn250.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn250.Header.Caption = "First Name"
        UltraGridColumn250.Header.VisiblePosition = 27
        UltraGridColumn250.Hidden = True
        UltraGridColumn250.Width = 97
        UltraGridColumn251.Header.VisiblePosition = 29
        UltraGridColumn251.Hidden = True
        UltraGridColumn252.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn252.Header.Caption = "Last Name"
        UltraGridColumn252.Header.VisiblePosition = 30
        UltraGridColumn252.Hidden = True
        UltraGridColumn252.Width = 111
        UltraGridColumn253.Header.VisiblePosition = 31
        UltraGridColumn253.Hidden = True
        UltraGridColumn254.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn254.Header.Caption = "Email Address"
        UltraGridColumn254.Header.VisiblePosition = 32
        UltraGridColumn254.Width = 175
        UltraGridColumn255.Header.VisiblePosition = 33
        UltraGridColumn255.Hidden = True
        UltraGridColumn256.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn256.Header.Caption = "Phone Number"
        UltraGridColumn256.Header.VisiblePosition = 34
        UltraGridColumn256.Width = 98
        UltraGridColumn257.Header.VisiblePosition = 35
        UltraGridColumn257.Hidden = True
        UltraGridColumn258.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn258.Header.Caption = "Mobile Number"
        UltraGridColumn258.Header.VisiblePosition = 36
        UltraGridColumn258.Width = 95
        UltraGridColumn259.Header.VisiblePosition = 37
        UltraGridColumn259.Hidden = True
        UltraGridColumn260.Header.VisiblePosition = 38
        UltraGridColumn260.Hidden = True
        UltraGridColumn261.Header.VisiblePosition = 39
        UltraGridColumn261.Hidden = True
        UltraGridColumn262.Header.VisiblePosition = 40
        UltraGridColumn262.Hidden = True
        UltraGridColumn263.Header.VisiblePosition = 41
        UltraGridColumn263.Hidden = True
        UltraGridColumn264.Header.VisiblePosition = 42
        UltraGridColumn264.Hidden = True
        UltraGridColumn265.Header.VisiblePosition = 43
        UltraGridColumn265.Hidden = True
        UltraGridColumn266.Header.VisiblePosition = 44
        UltraGridColumn266.Hidden = True
        UltraGridColumn267.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn267.Header.VisiblePosition = 23
        UltraGridColumn267.Width = 179
        UltraGridColumn268.Header.VisiblePosition = 45
        UltraGridColumn268.Hidden = True
        UltraGridColumn269.Header.VisiblePosition = 46
        UltraGridColumn269.Hidden = True
        UltraGridColumn270.Header.VisiblePosition = 47
        UltraGridColumn270.Hidden = True
        UltraGridColumn271.Header.VisiblePosition = 48
        UltraGridColumn271.Hidden = True
        UltraGridColumn272.Header.VisiblePosition = 49
        UltraGridColumn272.Hidden = True
        UltraGridColumn273.Header.VisiblePosition = 50
        UltraGridColumn273.Hidden = True
        UltraGridColumn274.Header.VisiblePosition = 53
        UltraGridColumn274.Hidden = True
        UltraGridColumn275.Header.VisiblePosition = 54
        UltraGridColumn275.Hidden = True
        UltraGridColumn276.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn276.EditorComponent = Me.cbxJobRole
        UltraGridColumn276.Header.Caption = "Job Role"
        UltraGridColumn276.Header.VisiblePosition = 55
        UltraGridColumn276.Width = 40
        UltraGridColumn277.Header.VisiblePosition = 75
        UltraGridColumn278.Header.VisiblePosition = 78
        UltraGridColumn279.Header.VisiblePosition = 51
        UltraGridColumn279.Hidden = True
        UltraGridColumn280.Header.VisiblePosition = 60
        UltraGridColumn280.Hidden = True
        UltraGridColumn281.Header.VisiblePosition = 80
        UltraGridColumn282.Header.VisiblePosition = 62
        UltraGridColumn282.Hidden = True
        UltraGridColumn283.Header.VisiblePosition = 72
        UltraGridColumn284.Header.VisiblePosition = 65
        UltraGridColumn284.Hidden = True
        UltraGridColumn285.Header.VisiblePosition = 71
        UltraGridColumn286.Header.VisiblePosition = 99
        UltraGridColumn287.Header.VisiblePosition = 100
        UltraGridColumn288.Header.VisiblePosition = 76
        UltraGridColumn289.Header.VisiblePosition = 73
        UltraGridColumn290.Header.VisiblePosition = 82
        UltraGridColumn291.Header.VisiblePosition = 52
        UltraGridColumn291.Hidden = True
        UltraGridColumn292.Header.VisiblePosition = 56
        UltraGridColumn292.Hidden = True
        UltraGridColumn293.Header.VisiblePosition = 83
        UltraGridColumn294.Header.VisiblePosition = 84
        UltraGridColumn295.Header.VisiblePosition = 85
        UltraGridColumn296.Header.VisiblePosition = 77
        UltraGridColumn297.Header.VisiblePosition = 57
        UltraGridColumn297.Hidden = True
        UltraGridColumn298.Header.VisiblePosition = 79
        UltraGridColumn299.Header.VisiblePosition = 81
        UltraGridColumn300.Header.VisiblePosition = 70
        UltraGridColumn300.Hidden = True
        UltraGridColumn301.Header.VisiblePosition = 68
        UltraGridColumn301.Hidden = True
        UltraGridColumn302.Header.VisiblePosition = 58
        UltraGridColumn302.Hidden = True
        UltraGridColumn303.Header.VisiblePosition = 59
        UltraGridColumn303.Hidden = True
        UltraGridColumn304.Header.VisiblePosition = 86
        UltraGridColumn305.Header.VisiblePosition = 87
        UltraGridColumn306.Header.VisiblePosition = 88
        UltraGridColumn307.Header.VisiblePosition = 61
        UltraGridColumn307.Hidden = True
        UltraGridColumn308.Header.VisiblePosition = 90
        UltraGridColumn309.Header.VisiblePosition = 91
        UltraGridColumn310.Header.VisiblePosition = 89
        UltraGridColumn311.Header.VisiblePosition = 94
        UltraGridColumn312.Header.VisiblePosition = 93
        UltraGridColumn313.Header.VisiblePosition = 69
        UltraGridColumn313.Hidden = True
        UltraGridColumn314.Header.VisiblePosition = 92
        UltraGridColumn315.Header.VisiblePosition = 95
        UltraGridColumn316.Header.VisiblePosition = 67
        UltraGridColumn316.Hidden = True
        UltraGridColumn317.Header.VisiblePosition = 96
        UltraGridColumn318.Header.VisiblePosition = 98
        UltraGridColumn319.Header.VisiblePosition = 101
        UltraGridColumn320.Header.VisiblePosition = 97
        UltraGridColumn321.Header.VisiblePosition = 63
        UltraGridColumn321.Hidden = True
        UltraGridColumn322.Header.VisiblePosition = 64
        UltraGridColumn322.Hidden = True
        UltraGridColumn323.Header.VisiblePosition = 74
        UltraGridColumn324.Header.VisiblePosition = 102
        UltraGridColumn325.Header.VisiblePosition = 103
        UltraGridColumn326.Header.VisiblePosition = 66
        UltraGridColumn326.Hidden = True
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn223, UltraGridColumn224, UltraGridColumn225, UltraGridColumn226, UltraGridColumn227, UltraGridColumn228, UltraGridColumn229, UltraGridColumn230, UltraGridColumn231, UltraGridColumn232, UltraGridColumn233, UltraGridColumn234, UltraGridColumn235, UltraGridColumn236, UltraGridColumn237, UltraGridColumn238, UltraGridColumn239, UltraGridColumn240, UltraGridColumn241, UltraGridColumn242, UltraGridColumn243, UltraGridColumn244, UltraGridColumn245, UltraGridColumn246, UltraGridColumn247, UltraGridColumn248, UltraGridColumn249, UltraGridColumn250, UltraGridColumn251, UltraGridColumn252, UltraGridColumn253, UltraGridColumn254, UltraGridColumn255, UltraGridColumn256, UltraGridColumn257, UltraGridColumn258, UltraGridColumn259, UltraGridColumn260, UltraGridColumn261, UltraGridColumn262, UltraGridColumn263, UltraGridColumn264, UltraGridColumn265, UltraGridColumn266, UltraGridColumn267, UltraGridColumn268, UltraGridColumn269, UltraGridColumn270, UltraGridColumn271, UltraGridColumn272, UltraGridColumn273, UltraGridColumn274, UltraGridColumn275, UltraGridColumn276, UltraGridColumn277, UltraGridColumn278, UltraGridColumn279, UltraGridColumn280, UltraGridColumn281, UltraGridColumn282, UltraGridColumn283, UltraGridColumn284, UltraGridColumn285, UltraGridColumn286, UltraGridColumn287, UltraGridColumn288, UltraGridColumn289, UltraGridColumn290, UltraGridColumn291, UltraGridColumn292, UltraGridColumn293, UltraGridColumn294, UltraGridColumn295, UltraGridColumn296, UltraGridColumn297, UltraGridColumn298, UltraGridColumn299, UltraGridColumn300, UltraGridColumn301, UltraGridColumn302, UltraGridColumn303, UltraGridColumn304, UltraGridColumn305, UltraGridColumn306, UltraGridColumn307, UltraGridColumn308, UltraGridColumn309, UltraGridColumn310, UltraGridColumn311, UltraGridColumn312, UltraGridColumn313, UltraGridColumn314, UltraGridColumn315, UltraGridColumn316, UltraGridColumn317, UltraGridColumn318, UltraGridColumn319, UltraGridColumn320, UltraGridColumn321, UltraGridColumn322, UltraGridColumn323, UltraGridColumn324, UltraGridColumn325, UltraGridColumn326})
        Me.dgContacts.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.dgContacts.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContacts.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContacts.DisplayLayout.GroupByBox.Appearance = Appearance33
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContacts.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance34
        Me.dgContacts.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContacts.DisplayLayout.GroupByBox.Hidden = True
        Appearance35.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance35.BackColor2 = System.Drawing.SystemColors.Control
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContacts.DisplayLayout.GroupByBox.PromptAppearance = Appearance35
        Me.dgContacts.DisplayLayout.MaxBandDepth = 1
        Me.dgContacts.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContacts.DisplayLayout.MaxRowScrollRegions = 1
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContacts.DisplayLayout.Override.ActiveCellAppearance = Appearance36
        Appearance37.BackColor = System.Drawing.SystemColors.Highlight
        Appearance37.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContacts.DisplayLayout.Override.ActiveRowAppearance = Appearance37
        Me.dgContacts.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContacts.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Me.dgContacts.DisplayLayout.Override.CardAreaAppearance = Appearance38
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContacts.DisplayLayout.Override.CellAppearance = Appearance39
        Me.dgContacts.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContacts.DisplayLayout.Override.CellPadding = 0
        Appearance40.BackColor = System.Drawing.SystemColors.Control
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContacts.DisplayLayout.Override.GroupByRowAppearance = Appearance40
        Appearance41.TextHAlignAsString = "Left"
        Me.dgContacts.DisplayLayout.Override.HeaderAppearance = Appearance41
        Me.dgContacts.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContacts.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BorderColor = System.Drawing.Color.Silver
        Me.dgContacts.DisplayLayout.Override.RowAppearance = Appearance42
        Me.dgContacts.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContacts.DisplayLayout.Override.TemplateAddRowAppearance = Appearance43
        Me.dgContacts.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContacts.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContacts.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContacts.Location = New System.Drawing.Point(0, 162)
        Me.dgContacts.Name = "dgContacts"
        Me.dgContacts.Size = New System.Drawing.Size(1120, 357)
        Me.dgContacts.TabIndex = 1
        '
        'bsContacts
        '
        Me.bsContacts.DataSource = GetType(Tortenix.DataObject.Models.tblContact)
        '
        '_TortenixSchoolContacts_Toolbars_Dock_Area_Left
        '
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.Name = "_TortenixSchoolContacts_Toolbars_Dock_Area_Left"
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 357)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbContacts
        '
        '_TortenixSchoolContacts_Toolbars_Dock_Area_Right
        '
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1120, 162)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.Name = "_TortenixSchoolContacts_Toolbars_Dock_Area_Right"
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 357)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbContacts
        '
        '_TortenixSchoolContacts_Toolbars_Dock_Area_Top
        '
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.Name = "_TortenixSchoolContacts_Toolbars_Dock_Area_Top"
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1120, 162)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbContacts
        '
        '_TortenixSchoolContacts_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 519)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.Name = "_TortenixSchoolContacts_Toolbars_Dock_Area_Bottom"
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1120, 0)
        Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbContacts
        '
        'tbContacts
        '
        Me.tbContacts.DesignerFlags = 1
        Me.tbContacts.DockWithinContainer = Me
        Me.tbContacts.Office2007UICompatibility = False
        Ribbon.Caption = "Contacts"
        RibbonGroup21.Caption = "Contacts"
        AddContactAll.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        AddContactAll.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveContactAll.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveContactAll.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        EditContactAll.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        EditContactAll.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AddContactAll, RemoveContactAll, EditContactAll})
        Ribbon.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup21})
        Me.tbContacts.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {Ribbon})
        Me.tbContacts.Ribbon.Visible = True
        Me.tbContacts.ShowFullMenusDelay = 500
        Appearance1.Image = My.Resources.Resources.AddContact32
        AddContact.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = My.Resources.Resources.AddContact16
        AddContact.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        AddContact.SharedPropsInternal.Caption = "Add Contact"
        Appearance3.Image = My.Resources.Resources.RemoveContact32
        RemoveContact.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = My.Resources.Resources.RemoveContact16
        RemoveContact.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        RemoveContact.SharedPropsInternal.Caption = "Remove Contact"
        Appearance5.Image = My.Resources.Resources.Edit32
        EditContact.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = My.Resources.Resources.Edit16
        EditContact.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        EditContact.SharedPropsInternal.Caption = "Edit Contact"
        Me.tbContacts.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AddContact, RemoveContact, EditContact})
        '
        'TortenixContactList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxJobRole)
        Me.Controls.Add(Me.dgContacts)
        Me.Controls.Add(Me.TortenixSchoolContacts_Fill_Panel)
        Me.Controls.Add(Me._TortenixSchoolContacts_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixSchoolContacts_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixSchoolContacts_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixSchoolContacts_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixContactList"
        Me.Size = New System.Drawing.Size(1120, 519)
        CType(Me.cbxJobRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbContacts As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixSchoolContacts_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixSchoolContacts_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixSchoolContacts_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixSchoolContacts_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixSchoolContacts_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsContacts As System.Windows.Forms.BindingSource
    Friend WithEvents dgContacts As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxJobRole As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
