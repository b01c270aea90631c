Partial Class frmCRMContact
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContact", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isUser")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isDebtor")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isCreditor")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isSchool")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isCentre")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isTeacher")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isParentGuardian")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isProspect")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGeneralContact")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isPupil")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isEmployee")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isBank")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isNTD")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isNTC")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isRepairer")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGroup")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGovernor")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Address")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NameAndAddress")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressSingleLine")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NameAndAddressSingleLine")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardDsc")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardID")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardIDColumnName")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentContactID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Individual")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MiddleName")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KnownAs")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Email")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WebSiteURL")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine1")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine2")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mobile1")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mobile2")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FaxNo")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PostCode")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Country")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Position")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreatedDate")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactCategory")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Photo")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOB")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ZendevioContactID")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BusinessType")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("JobRole")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVAddressLine1")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVAddressLine2")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVTown")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVCounty")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVPostCode")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVCountry")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVEmail")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVTelNo")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVFaxNo")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DBSCheck")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DBSCheckSubmit")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DBSCheckRef")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlanByCustomerContactID")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlanByVenueContactID")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBank")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBusinessType")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCalendarExcludeDates")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCentreByCentreID")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCentreByManager")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCommitteeMeetingAttendees")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCommitteeMembers")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblJobRole")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivityByContactID")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivityByRecipient")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactAssociationByParentContactID")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactAssociationByChildContactID")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactDocuments")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactListMembers")
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactPublishProfiles")
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCreditor")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorByDebtor")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorByPrimaryContactID")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorBySecondaryContactID")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorByThirdContactID")
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryEventActivities")
        Dim UltraGridColumn92 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryTeachers")
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryPupils")
        Dim UltraGridColumn94 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryUsers")
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEmployee")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventGroupBookings")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedules")
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGovernor")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblNTC")
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblNTD")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLines")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitionLines")
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityByContactID")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityByAccountID")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProspectus")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvisions")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRepairer")
        Dim UltraGridColumn110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceApplications")
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoans")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBySchoolID")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolByPrimaryContactID")
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBySecondaryContactID")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolByThirdContactID")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSMSLogs")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn118 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim UltraGridColumn119 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRooms")
        Dim UltraGridColumn120 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilWaitingLists")
        Dim UltraGridColumn121 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblParent")
        Dim UltraGridColumn122 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn123 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContact", -1)
        Dim UltraGridColumn124 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isUser")
        Dim UltraGridColumn125 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isDebtor")
        Dim UltraGridColumn126 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isCreditor")
        Dim UltraGridColumn127 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isSchool")
        Dim UltraGridColumn128 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isCentre")
        Dim UltraGridColumn129 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isTeacher")
        Dim UltraGridColumn130 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isParentGuardian")
        Dim UltraGridColumn131 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isProspect")
        Dim UltraGridColumn132 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGeneralContact")
        Dim UltraGridColumn133 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isPupil")
        Dim UltraGridColumn134 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isEmployee")
        Dim UltraGridColumn135 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isBank")
        Dim UltraGridColumn136 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isNTD")
        Dim UltraGridColumn137 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isNTC")
        Dim UltraGridColumn138 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isRepairer")
        Dim UltraGridColumn139 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGroup")
        Dim UltraGridColumn140 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("isGovernor")
        Dim UltraGridColumn141 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn142 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Address")
        Dim UltraGridColumn143 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NameAndAddress")
        Dim UltraGridColumn144 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressSingleLine")
        Dim UltraGridColumn145 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NameAndAddressSingleLine")
        Dim UltraGridColumn146 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardDsc")
        Dim UltraGridColumn147 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardID")
        Dim UltraGridColumn148 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardIDColumnName")
        Dim UltraGridColumn149 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentContactID")
        Dim UltraGridColumn151 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn152 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Individual")
        Dim UltraGridColumn153 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim UltraGridColumn154 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn155 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MiddleName")
        Dim UltraGridColumn156 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn157 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KnownAs")
        Dim UltraGridColumn158 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Email")
        Dim UltraGridColumn159 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WebSiteURL")
        Dim UltraGridColumn160 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine1")
        Dim UltraGridColumn161 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine2")
        Dim UltraGridColumn162 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mobile1")
        Dim UltraGridColumn163 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mobile2")
        Dim UltraGridColumn164 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FaxNo")
        Dim UltraGridColumn165 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn166 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn167 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn168 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn169 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PostCode")
        Dim UltraGridColumn170 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Country")
        Dim UltraGridColumn171 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Position")
        Dim UltraGridColumn172 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreatedDate")
        Dim UltraGridColumn173 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactCategory")
        Dim UltraGridColumn174 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn175 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Photo")
        Dim UltraGridColumn176 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOB")
        Dim UltraGridColumn177 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ZendevioContactID")
        Dim UltraGridColumn178 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BusinessType")
        Dim UltraGridColumn179 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("JobRole")
        Dim UltraGridColumn180 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVAddressLine1")
        Dim UltraGridColumn181 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVAddressLine2")
        Dim UltraGridColumn182 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVTown")
        Dim UltraGridColumn183 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVCounty")
        Dim UltraGridColumn184 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVPostCode")
        Dim UltraGridColumn185 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVCountry")
        Dim UltraGridColumn186 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVEmail")
        Dim UltraGridColumn187 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVTelNo")
        Dim UltraGridColumn188 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVFaxNo")
        Dim UltraGridColumn189 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DBSCheck")
        Dim UltraGridColumn190 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DBSCheckSubmit")
        Dim UltraGridColumn191 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DBSCheckRef")
        Dim UltraGridColumn192 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlanByCustomerContactID")
        Dim UltraGridColumn193 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlanByVenueContactID")
        Dim UltraGridColumn194 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBank")
        Dim UltraGridColumn195 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBusinessType")
        Dim UltraGridColumn196 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCalendarExcludeDates")
        Dim UltraGridColumn197 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCentreByCentreID")
        Dim UltraGridColumn198 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCentreByManager")
        Dim UltraGridColumn199 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCommitteeMeetingAttendees")
        Dim UltraGridColumn200 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCommitteeMembers")
        Dim UltraGridColumn201 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblJobRole")
        Dim UltraGridColumn202 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivityByContactID")
        Dim UltraGridColumn203 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivityByRecipient")
        Dim UltraGridColumn204 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactAssociationByParentContactID")
        Dim UltraGridColumn205 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactAssociationByChildContactID")
        Dim UltraGridColumn206 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactDocuments")
        Dim UltraGridColumn207 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactListMembers")
        Dim UltraGridColumn208 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactPublishProfiles")
        Dim UltraGridColumn209 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCreditor")
        Dim UltraGridColumn210 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorByDebtor")
        Dim UltraGridColumn211 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorByPrimaryContactID")
        Dim UltraGridColumn212 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorBySecondaryContactID")
        Dim UltraGridColumn213 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtorByThirdContactID")
        Dim UltraGridColumn214 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryEventActivities")
        Dim UltraGridColumn215 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryTeachers")
        Dim UltraGridColumn216 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryPupils")
        Dim UltraGridColumn217 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryUsers")
        Dim UltraGridColumn218 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEmployee")
        Dim UltraGridColumn219 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventGroupBookings")
        Dim UltraGridColumn220 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedules")
        Dim UltraGridColumn221 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGovernor")
        Dim UltraGridColumn222 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn223 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblNTC")
        Dim UltraGridColumn224 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblNTD")
        Dim UltraGridColumn225 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLines")
        Dim UltraGridColumn226 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitionLines")
        Dim UltraGridColumn227 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityByContactID")
        Dim UltraGridColumn228 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityByAccountID")
        Dim UltraGridColumn229 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProspectus")
        Dim UltraGridColumn230 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim UltraGridColumn231 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvisions")
        Dim UltraGridColumn232 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRepairer")
        Dim UltraGridColumn233 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceApplications")
        Dim UltraGridColumn234 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoans")
        Dim UltraGridColumn235 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBySchoolID")
        Dim UltraGridColumn236 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolByPrimaryContactID")
        Dim UltraGridColumn237 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolBySecondaryContactID")
        Dim UltraGridColumn238 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchoolByThirdContactID")
        Dim UltraGridColumn239 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSMSLogs")
        Dim UltraGridColumn240 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn241 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim UltraGridColumn242 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRooms")
        Dim UltraGridColumn243 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilWaitingLists")
        Dim UltraGridColumn244 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblParent")
        Dim UltraGridColumn245 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn246 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("A photo of this pupil.", Infragistics.Win.ToolTipImage.[Default], "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Add Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Delete photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("A photo of this pupil.", Infragistics.Win.ToolTipImage.[Default], "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblOpportunity", -1)
        Dim UltraGridColumn247 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardDsc")
        Dim UltraGridColumn248 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardID")
        Dim UltraGridColumn249 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardIDColumnName")
        Dim UltraGridColumn250 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccountName")
        Dim UltraGridColumn251 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Opportunity")
        Dim UltraGridColumn252 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OpportunityDsc")
        Dim UltraGridColumn253 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccountID")
        Dim UltraGridColumn254 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn255 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserID")
        Dim UltraGridColumn256 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreateDate")
        Dim UltraGridColumn257 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ExpectedCloseDate")
        Dim UltraGridColumn258 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CloseDate")
        Dim UltraGridColumn259 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Pipeline")
        Dim UltraGridColumn260 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status", -1, 872492157)
        Dim UltraGridColumn261 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserNeed")
        Dim UltraGridColumn262 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProposedSolution")
        Dim UltraGridColumn263 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn264 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn265 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Archive")
        Dim UltraGridColumn266 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn267 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityLines")
        Dim UltraGridColumn268 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblQuotes")
        Dim UltraGridColumn269 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim UltraGridColumn270 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByContactID")
        Dim UltraGridColumn271 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByAccountID")
        Dim UltraGridColumn272 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(872492157)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim tbSchool As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbSchool")
        Dim NewOpportunity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOpportunity")
        Dim RemoveOpportunity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOpportunity")
        Dim NewOpportunity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOpportunity")
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RemoveOpportunity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOpportunity")
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuOpportunity As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuOpportunity")
        Dim NewOpportunity2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOpportunity")
        Dim RemoveOpportunity2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOpportunity")
        Me.cbxBusinessType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxUser = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkJobRole = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dgContactCategories = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsContactCategories = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblDOB = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxJobRole = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnAddRole = New Infragistics.Win.Misc.UltraButton()
        Me.dgParentContacts = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsParentContacts = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.dgChildContacts = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsChildContacts = New System.Windows.Forms.BindingSource(Me.components)
        Me.TortenixAddress1 = New Tortenix.Dashboard.TortenixAddress()
        Me.cbxConvert = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.bsConvertTo = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFax = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMobile1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPosition = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLandline1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtKnownAs = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblKnownAs = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFax = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPosition = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMobile1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtWebsiteURL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLandline1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblWebsiteURL = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixDatePicker1 = New Tortenix.Dashboard.TortenixDatePicker()
        Me.btnPhoto = New Infragistics.Win.Misc.UltraButton()
        Me.lblMobile2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnDeletePhoto = New Infragistics.Win.Misc.UltraButton()
        Me.lblLandline2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pbxPhoto = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtMobile2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLandline2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgOpportunity = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsOpportunity = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixContactActivity1 = New Tortenix.Dashboard.TortenixContactActivity()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixName1 = New Tortenix.CoreV4.TortenixName()
        Me.tcContact = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._tabLeavers_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbOpportunity = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBusinessType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.chkJobRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContactCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxJobRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgParentContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsParentContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgChildContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsChildContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxConvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsConvertTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKnownAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebsiteURL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dgOpportunity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOpportunity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tcContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcContact.SuspendLayout()
        CType(Me.tbOpportunity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcContact)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixName1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1004, 415)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxBusinessType
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBusinessType.DisplayLayout.Appearance = Appearance1
        Me.cbxBusinessType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBusinessType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBusinessType.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBusinessType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxBusinessType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBusinessType.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxBusinessType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBusinessType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBusinessType.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBusinessType.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxBusinessType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBusinessType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBusinessType.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBusinessType.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxBusinessType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBusinessType.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBusinessType.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxBusinessType.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxBusinessType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBusinessType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxBusinessType.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxBusinessType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBusinessType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxBusinessType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBusinessType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBusinessType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBusinessType.Location = New System.Drawing.Point(669, 291)
        Me.cbxBusinessType.Name = "cbxBusinessType"
        Me.cbxBusinessType.Size = New System.Drawing.Size(94, 22)
        Me.cbxBusinessType.TabIndex = 111
        Me.cbxBusinessType.Visible = False
        '
        'cbxUser
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxUser.DisplayLayout.Appearance = Appearance13
        Me.cbxUser.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxUser.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxUser.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxUser.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxUser.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxUser.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxUser.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxUser.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxUser.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxUser.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxUser.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxUser.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxUser.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxUser.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxUser.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxUser.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxUser.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxUser.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxUser.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxUser.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxUser.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxUser.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxUser.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxUser.Location = New System.Drawing.Point(289, 161)
        Me.cbxUser.Name = "cbxUser"
        Me.cbxUser.Size = New System.Drawing.Size(100, 22)
        Me.cbxUser.TabIndex = 1
        Me.cbxUser.Visible = False
        '
        'cbxDepartment
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance25
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance35
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(716, 160)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(100, 22)
        Me.cbxDepartment.TabIndex = 3
        Me.cbxDepartment.Visible = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.cbxBusinessType)
        Me.UltraTabPageControl1.Controls.Add(Me.chkJobRole)
        Me.UltraTabPageControl1.Controls.Add(Me.dgContactCategories)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDOB)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxJobRole)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddRole)
        Me.UltraTabPageControl1.Controls.Add(Me.dgParentContacts)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddress)
        Me.UltraTabPageControl1.Controls.Add(Me.dgChildContacts)
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixAddress1)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxConvert)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblFax)
        Me.UltraTabPageControl1.Controls.Add(Me.lblMobile1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtPosition)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLandline1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtKnownAs)
        Me.UltraTabPageControl1.Controls.Add(Me.txtEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.lblKnownAs)
        Me.UltraTabPageControl1.Controls.Add(Me.txtFax)
        Me.UltraTabPageControl1.Controls.Add(Me.lblPosition)
        Me.UltraTabPageControl1.Controls.Add(Me.txtMobile1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtWebsiteURL)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLandline1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblWebsiteURL)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixDatePicker1)
        Me.UltraTabPageControl1.Controls.Add(Me.btnPhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.lblMobile2)
        Me.UltraTabPageControl1.Controls.Add(Me.btnDeletePhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLandline2)
        Me.UltraTabPageControl1.Controls.Add(Me.pbxPhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.txtMobile2)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLandline2)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1000, 349)
        '
        'chkJobRole
        '
        Me.chkJobRole.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkJobRole.Location = New System.Drawing.Point(399, 77)
        Me.chkJobRole.Name = "chkJobRole"
        Me.chkJobRole.Size = New System.Drawing.Size(72, 20)
        Me.chkJobRole.TabIndex = 110
        Me.chkJobRole.Text = "Job Role :"
        '
        'dgContactCategories
        '
        Me.dgContactCategories.DataSource = Me.bsContactCategories
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContactCategories.DisplayLayout.Appearance = Appearance37
        Me.dgContactCategories.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgContactCategories.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactCategories.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactCategories.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactCategories.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.dgContactCategories.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactCategories.DisplayLayout.GroupByBox.Hidden = True
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactCategories.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.dgContactCategories.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContactCategories.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactCategories.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContactCategories.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.dgContactCategories.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContactCategories.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.dgContactCategories.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContactCategories.DisplayLayout.Override.CellAppearance = Appearance44
        Me.dgContactCategories.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContactCategories.DisplayLayout.Override.CellPadding = 0
        Me.dgContactCategories.DisplayLayout.Override.GroupByColumnsHidden = Infragistics.Win.DefaultableBoolean.[True]
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactCategories.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.dgContactCategories.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.dgContactCategories.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContactCategories.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.dgContactCategories.DisplayLayout.Override.RowAppearance = Appearance47
        Me.dgContactCategories.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContactCategories.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.dgContactCategories.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContactCategories.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContactCategories.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContactCategories.Location = New System.Drawing.Point(645, 35)
        Me.dgContactCategories.Name = "dgContactCategories"
        Me.dgContactCategories.Size = New System.Drawing.Size(342, 153)
        Me.dgContactCategories.TabIndex = 104
        '
        'lblDOB
        '
        Me.lblDOB.Location = New System.Drawing.Point(409, 106)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(48, 23)
        Me.lblDOB.TabIndex = 100
        Me.lblDOB.Text = "DOB :"
        '
        'cbxJobRole
        '
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxJobRole.DisplayLayout.Appearance = Appearance49
        Me.cbxJobRole.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxJobRole.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxJobRole.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxJobRole.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.cbxJobRole.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxJobRole.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.cbxJobRole.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxJobRole.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxJobRole.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxJobRole.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.cbxJobRole.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxJobRole.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.cbxJobRole.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxJobRole.DisplayLayout.Override.CellAppearance = Appearance56
        Me.cbxJobRole.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxJobRole.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxJobRole.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.cbxJobRole.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.cbxJobRole.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxJobRole.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.cbxJobRole.DisplayLayout.Override.RowAppearance = Appearance59
        Me.cbxJobRole.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxJobRole.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.cbxJobRole.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxJobRole.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxJobRole.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxJobRole.Location = New System.Drawing.Point(477, 75)
        Me.cbxJobRole.Name = "cbxJobRole"
        Me.cbxJobRole.Size = New System.Drawing.Size(94, 22)
        Me.cbxJobRole.TabIndex = 109
        '
        'btnAddRole
        '
        Me.btnAddRole.Location = New System.Drawing.Point(890, 5)
        Me.btnAddRole.Name = "btnAddRole"
        Me.btnAddRole.Size = New System.Drawing.Size(75, 23)
        Me.btnAddRole.TabIndex = 108
        Me.btnAddRole.Text = "Add Role"
        '
        'dgParentContacts
        '
        Me.dgParentContacts.DataSource = Me.bsParentContacts
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgParentContacts.DisplayLayout.Appearance = Appearance61
        Me.dgParentContacts.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn18.Header.Caption = "Related Contact Associations"
        UltraGridColumn18.Header.VisiblePosition = 53
        UltraGridColumn19.Header.VisiblePosition = 18
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 19
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 21
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 23
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.VisiblePosition = 17
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 22
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 25
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 20
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.VisiblePosition = 24
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 28
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 27
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn30.Header.VisiblePosition = 29
        UltraGridColumn30.Hidden = True
        UltraGridColumn30.Width = 43
        UltraGridColumn31.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn31.Header.Caption = "First Name"
        UltraGridColumn31.Header.VisiblePosition = 30
        UltraGridColumn31.Hidden = True
        UltraGridColumn31.Width = 76
        UltraGridColumn32.Header.VisiblePosition = 31
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn33.Header.Caption = "Last Name"
        UltraGridColumn33.Header.VisiblePosition = 32
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 33
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn35.Header.Caption = "Email Address"
        UltraGridColumn35.Header.VisiblePosition = 34
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.VisiblePosition = 35
        UltraGridColumn36.Hidden = True
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn37.Header.Caption = "Phone Number"
        UltraGridColumn37.Header.VisiblePosition = 36
        UltraGridColumn37.Hidden = True
        UltraGridColumn38.Header.VisiblePosition = 37
        UltraGridColumn38.Hidden = True
        UltraGridColumn39.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn39.Header.Caption = "Mobile Number"
        UltraGridColumn39.Header.VisiblePosition = 38
        UltraGridColumn39.Hidden = True
        UltraGridColumn40.Header.VisiblePosition = 39
        UltraGridColumn40.Hidden = True
        UltraGridColumn41.Header.VisiblePosition = 40
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 41
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 42
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 43
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.VisiblePosition = 44
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 45
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.VisiblePosition = 46
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn48.Header.VisiblePosition = 26
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 47
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.VisiblePosition = 48
        UltraGridColumn50.Hidden = True
        UltraGridColumn51.Header.VisiblePosition = 49
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 50
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.VisiblePosition = 51
        UltraGridColumn53.Hidden = True
        UltraGridColumn54.Header.VisiblePosition = 54
        UltraGridColumn54.Hidden = True
        UltraGridColumn55.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn55.EditorComponent = Me.cbxBusinessType
        UltraGridColumn55.Header.VisiblePosition = 55
        UltraGridColumn55.Hidden = True
        UltraGridColumn56.Header.VisiblePosition = 57
        UltraGridColumn56.Hidden = True
        UltraGridColumn57.Header.VisiblePosition = 58
        UltraGridColumn57.Hidden = True
        UltraGridColumn58.Header.VisiblePosition = 60
        UltraGridColumn58.Hidden = True
        UltraGridColumn59.Header.VisiblePosition = 62
        UltraGridColumn59.Hidden = True
        UltraGridColumn60.Header.VisiblePosition = 64
        UltraGridColumn60.Hidden = True
        UltraGridColumn61.Header.VisiblePosition = 67
        UltraGridColumn61.Hidden = True
        UltraGridColumn62.Header.VisiblePosition = 71
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.Header.VisiblePosition = 72
        UltraGridColumn63.Hidden = True
        UltraGridColumn64.Header.VisiblePosition = 74
        UltraGridColumn64.Hidden = True
        UltraGridColumn65.Header.VisiblePosition = 76
        UltraGridColumn65.Hidden = True
        UltraGridColumn66.Header.VisiblePosition = 65
        UltraGridColumn67.Header.VisiblePosition = 68
        UltraGridColumn68.Header.VisiblePosition = 69
        UltraGridColumn69.Header.VisiblePosition = 90
        UltraGridColumn70.Header.VisiblePosition = 94
        UltraGridColumn71.Header.VisiblePosition = 52
        UltraGridColumn71.Hidden = True
        UltraGridColumn72.Header.VisiblePosition = 66
        UltraGridColumn72.Hidden = True
        UltraGridColumn73.Header.VisiblePosition = 95
        UltraGridColumn74.Header.VisiblePosition = 70
        UltraGridColumn74.Hidden = True
        UltraGridColumn75.Header.VisiblePosition = 87
        UltraGridColumn76.Header.VisiblePosition = 122
        UltraGridColumn77.Header.VisiblePosition = 86
        UltraGridColumn78.Header.VisiblePosition = 77
        UltraGridColumn78.Hidden = True
        UltraGridColumn79.Header.VisiblePosition = 120
        UltraGridColumn80.Header.VisiblePosition = 121
        UltraGridColumn81.Header.VisiblePosition = 116
        UltraGridColumn82.Header.VisiblePosition = 117
        UltraGridColumn83.Header.VisiblePosition = 91
        UltraGridColumn84.Header.VisiblePosition = 88
        UltraGridColumn85.Header.VisiblePosition = 100
        UltraGridColumn86.Header.VisiblePosition = 56
        UltraGridColumn86.Hidden = True
        UltraGridColumn87.Header.VisiblePosition = 83
        UltraGridColumn87.Hidden = True
        UltraGridColumn88.Header.VisiblePosition = 97
        UltraGridColumn89.Header.VisiblePosition = 98
        UltraGridColumn90.Header.VisiblePosition = 101
        UltraGridColumn91.Header.VisiblePosition = 102
        UltraGridColumn92.Header.VisiblePosition = 103
        UltraGridColumn93.Header.VisiblePosition = 104
        UltraGridColumn94.Header.VisiblePosition = 92
        UltraGridColumn95.Header.VisiblePosition = 59
        UltraGridColumn95.Hidden = True
        UltraGridColumn96.Header.VisiblePosition = 96
        UltraGridColumn97.Header.VisiblePosition = 99
        UltraGridColumn98.Header.VisiblePosition = 82
        UltraGridColumn98.Hidden = True
        UltraGridColumn99.Header.VisiblePosition = 81
        UltraGridColumn99.Hidden = True
        UltraGridColumn100.Header.VisiblePosition = 61
        UltraGridColumn100.Hidden = True
        UltraGridColumn101.Header.VisiblePosition = 63
        UltraGridColumn101.Hidden = True
        UltraGridColumn102.Header.VisiblePosition = 93
        UltraGridColumn103.Header.VisiblePosition = 106
        UltraGridColumn104.Header.VisiblePosition = 118
        UltraGridColumn105.Header.VisiblePosition = 119
        UltraGridColumn106.Header.VisiblePosition = 107
        UltraGridColumn107.Header.VisiblePosition = 108
        UltraGridColumn108.Header.VisiblePosition = 105
        UltraGridColumn109.Header.VisiblePosition = 80
        UltraGridColumn109.Hidden = True
        UltraGridColumn110.Header.VisiblePosition = 109
        UltraGridColumn111.Header.VisiblePosition = 111
        UltraGridColumn112.Header.VisiblePosition = 79
        UltraGridColumn112.Hidden = True
        UltraGridColumn113.Header.VisiblePosition = 112
        UltraGridColumn114.Header.VisiblePosition = 115
        UltraGridColumn115.Header.VisiblePosition = 113
        UltraGridColumn116.Header.VisiblePosition = 114
        UltraGridColumn117.Header.VisiblePosition = 73
        UltraGridColumn117.Hidden = True
        UltraGridColumn118.Header.VisiblePosition = 75
        UltraGridColumn118.Hidden = True
        UltraGridColumn119.Header.VisiblePosition = 89
        UltraGridColumn120.Header.VisiblePosition = 110
        UltraGridColumn121.Header.VisiblePosition = 84
        UltraGridColumn122.Header.VisiblePosition = 85
        UltraGridColumn123.Header.VisiblePosition = 78
        UltraGridColumn123.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn85, UltraGridColumn86, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90, UltraGridColumn91, UltraGridColumn92, UltraGridColumn93, UltraGridColumn94, UltraGridColumn95, UltraGridColumn96, UltraGridColumn97, UltraGridColumn98, UltraGridColumn99, UltraGridColumn100, UltraGridColumn101, UltraGridColumn102, UltraGridColumn103, UltraGridColumn104, UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108, UltraGridColumn109, UltraGridColumn110, UltraGridColumn111, UltraGridColumn112, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117, UltraGridColumn118, UltraGridColumn119, UltraGridColumn120, UltraGridColumn121, UltraGridColumn122, UltraGridColumn123})
        Me.dgParentContacts.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgParentContacts.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgParentContacts.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.dgParentContacts.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgParentContacts.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.dgParentContacts.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgParentContacts.DisplayLayout.GroupByBox.Hidden = True
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgParentContacts.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.dgParentContacts.DisplayLayout.MaxBandDepth = 1
        Me.dgParentContacts.DisplayLayout.MaxColScrollRegions = 1
        Me.dgParentContacts.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgParentContacts.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgParentContacts.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.dgParentContacts.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgParentContacts.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.dgParentContacts.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Appearance68.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgParentContacts.DisplayLayout.Override.CellAppearance = Appearance68
        Me.dgParentContacts.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgParentContacts.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.dgParentContacts.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.dgParentContacts.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.dgParentContacts.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgParentContacts.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.dgParentContacts.DisplayLayout.Override.RowAppearance = Appearance71
        Me.dgParentContacts.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgParentContacts.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.dgParentContacts.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgParentContacts.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgParentContacts.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgParentContacts.Location = New System.Drawing.Point(645, 190)
        Me.dgParentContacts.Name = "dgParentContacts"
        Me.dgParentContacts.Size = New System.Drawing.Size(342, 155)
        Me.dgParentContacts.TabIndex = 107
        '
        'bsParentContacts
        '
        Me.bsParentContacts.DataSource = GetType(Tortenix.DataObject.Models.tblContact)
        '
        'lblAddress
        '
        Appearance73.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance73
        Me.lblAddress.Location = New System.Drawing.Point(24, 27)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 23)
        Me.lblAddress.TabIndex = 77
        Me.lblAddress.Text = "Address :"
        '
        'dgChildContacts
        '
        Me.dgChildContacts.DataSource = Me.bsChildContacts
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgChildContacts.DisplayLayout.Appearance = Appearance74
        Me.dgChildContacts.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn124.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn124.Header.VisiblePosition = 0
        UltraGridColumn124.Hidden = True
        UltraGridColumn125.Header.VisiblePosition = 1
        UltraGridColumn125.Hidden = True
        UltraGridColumn126.Header.VisiblePosition = 2
        UltraGridColumn126.Hidden = True
        UltraGridColumn127.Header.VisiblePosition = 3
        UltraGridColumn127.Hidden = True
        UltraGridColumn128.Header.VisiblePosition = 4
        UltraGridColumn128.Hidden = True
        UltraGridColumn129.Header.VisiblePosition = 5
        UltraGridColumn129.Hidden = True
        UltraGridColumn130.Header.VisiblePosition = 6
        UltraGridColumn130.Hidden = True
        UltraGridColumn131.Header.VisiblePosition = 7
        UltraGridColumn131.Hidden = True
        UltraGridColumn132.Header.VisiblePosition = 8
        UltraGridColumn132.Hidden = True
        UltraGridColumn133.Header.VisiblePosition = 9
        UltraGridColumn133.Hidden = True
        UltraGridColumn134.Header.VisiblePosition = 10
        UltraGridColumn134.Hidden = True
        UltraGridColumn135.Header.VisiblePosition = 11
        UltraGridColumn135.Hidden = True
        UltraGridColumn136.Header.VisiblePosition = 12
        UltraGridColumn136.Hidden = True
        UltraGridColumn137.Header.VisiblePosition = 13
        UltraGridColumn137.Hidden = True
        UltraGridColumn138.Header.VisiblePosition = 14
        UltraGridColumn139.Header.VisiblePosition = 15
        UltraGridColumn140.Header.VisiblePosition = 16
        UltraGridColumn141.Header.Caption = "Child Contact Associations"
        UltraGridColumn141.Header.VisiblePosition = 79
        UltraGridColumn142.Header.VisiblePosition = 18
        UltraGridColumn143.Header.VisiblePosition = 19
        UltraGridColumn144.Header.VisiblePosition = 21
        UltraGridColumn145.Header.VisiblePosition = 23
        UltraGridColumn146.Header.VisiblePosition = 17
        UltraGridColumn146.Hidden = True
        UltraGridColumn147.Header.VisiblePosition = 22
        UltraGridColumn147.Hidden = True
        UltraGridColumn148.Header.VisiblePosition = 25
        UltraGridColumn148.Hidden = True
        UltraGridColumn149.Header.VisiblePosition = 20
        UltraGridColumn149.Hidden = True
        UltraGridColumn150.Header.VisiblePosition = 24
        UltraGridColumn150.Hidden = True
        UltraGridColumn151.Header.VisiblePosition = 28
        UltraGridColumn151.Hidden = True
        UltraGridColumn152.Header.VisiblePosition = 27
        UltraGridColumn152.Hidden = True
        UltraGridColumn153.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn153.Header.VisiblePosition = 29
        UltraGridColumn153.Hidden = True
        UltraGridColumn153.Width = 43
        UltraGridColumn154.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn154.Header.Caption = "First Name"
        UltraGridColumn154.Header.VisiblePosition = 30
        UltraGridColumn154.Hidden = True
        UltraGridColumn154.Width = 76
        UltraGridColumn155.Header.VisiblePosition = 31
        UltraGridColumn155.Hidden = True
        UltraGridColumn156.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn156.Header.Caption = "Last Name"
        UltraGridColumn156.Header.VisiblePosition = 32
        UltraGridColumn156.Hidden = True
        UltraGridColumn157.Header.VisiblePosition = 33
        UltraGridColumn157.Hidden = True
        UltraGridColumn158.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn158.Header.Caption = "Email Address"
        UltraGridColumn158.Header.VisiblePosition = 34
        UltraGridColumn158.Hidden = True
        UltraGridColumn159.Header.VisiblePosition = 35
        UltraGridColumn159.Hidden = True
        UltraGridColumn160.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn160.Header.Caption = "Phone Number"
        UltraGridColumn160.Header.VisiblePosition = 36
        UltraGridColumn160.Hidden = True
        UltraGridColumn161.Header.VisiblePosition = 37
        UltraGridColumn161.Hidden = True
        UltraGridColumn162.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn162.Header.Caption = "Mobile Number"
        UltraGridColumn162.Header.VisiblePosition = 38
        UltraGridColumn162.Hidden = True
        UltraGridColumn163.Header.VisiblePosition = 39
        UltraGridColumn163.Hidden = True
        UltraGridColumn164.Header.VisiblePosition = 40
        UltraGridColumn164.Hidden = True
        UltraGridColumn165.Header.VisiblePosition = 41
        UltraGridColumn165.Hidden = True
        UltraGridColumn166.Header.VisiblePosition = 42
        UltraGridColumn166.Hidden = True
        UltraGridColumn167.Header.VisiblePosition = 43
        UltraGridColumn167.Hidden = True
        UltraGridColumn168.Header.VisiblePosition = 44
        UltraGridColumn168.Hidden = True
        UltraGridColumn169.Header.VisiblePosition = 45
        UltraGridColumn169.Hidden = True
        UltraGridColumn170.Header.VisiblePosition = 46
        UltraGridColumn170.Hidden = True
        UltraGridColumn171.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn171.Header.VisiblePosition = 26
        UltraGridColumn171.Hidden = True
        UltraGridColumn172.Header.VisiblePosition = 47
        UltraGridColumn172.Hidden = True
        UltraGridColumn173.Header.VisiblePosition = 48
        UltraGridColumn173.Hidden = True
        UltraGridColumn174.Header.VisiblePosition = 49
        UltraGridColumn174.Hidden = True
        UltraGridColumn175.Header.VisiblePosition = 50
        UltraGridColumn175.Hidden = True
        UltraGridColumn176.Header.VisiblePosition = 51
        UltraGridColumn176.Hidden = True
        UltraGridColumn177.Header.VisiblePosition = 53
        UltraGridColumn178.Header.VisiblePosition = 54
        UltraGridColumn179.Header.VisiblePosition = 56
        UltraGridColumn180.Header.VisiblePosition = 58
        UltraGridColumn181.Header.VisiblePosition = 60
        UltraGridColumn182.Header.VisiblePosition = 62
        UltraGridColumn183.Header.VisiblePosition = 64
        UltraGridColumn184.Header.VisiblePosition = 67
        UltraGridColumn185.Header.VisiblePosition = 70
        UltraGridColumn186.Header.VisiblePosition = 72
        UltraGridColumn187.Header.VisiblePosition = 74
        UltraGridColumn188.Header.VisiblePosition = 76
        UltraGridColumn189.Header.VisiblePosition = 65
        UltraGridColumn190.Header.VisiblePosition = 68
        UltraGridColumn191.Header.VisiblePosition = 69
        UltraGridColumn192.Header.VisiblePosition = 90
        UltraGridColumn193.Header.VisiblePosition = 94
        UltraGridColumn194.Header.VisiblePosition = 52
        UltraGridColumn194.Hidden = True
        UltraGridColumn195.Header.VisiblePosition = 63
        UltraGridColumn196.Header.VisiblePosition = 95
        UltraGridColumn197.Header.VisiblePosition = 66
        UltraGridColumn198.Header.VisiblePosition = 87
        UltraGridColumn199.Header.VisiblePosition = 122
        UltraGridColumn200.Header.VisiblePosition = 86
        UltraGridColumn201.Header.VisiblePosition = 75
        UltraGridColumn202.Header.VisiblePosition = 120
        UltraGridColumn203.Header.VisiblePosition = 121
        UltraGridColumn204.Header.VisiblePosition = 116
        UltraGridColumn205.Header.VisiblePosition = 117
        UltraGridColumn206.Header.VisiblePosition = 91
        UltraGridColumn207.Header.VisiblePosition = 88
        UltraGridColumn208.Header.VisiblePosition = 100
        UltraGridColumn209.Header.VisiblePosition = 55
        UltraGridColumn209.Hidden = True
        UltraGridColumn210.Header.VisiblePosition = 83
        UltraGridColumn211.Header.VisiblePosition = 97
        UltraGridColumn212.Header.VisiblePosition = 98
        UltraGridColumn213.Header.VisiblePosition = 101
        UltraGridColumn214.Header.VisiblePosition = 102
        UltraGridColumn215.Header.VisiblePosition = 103
        UltraGridColumn216.Header.VisiblePosition = 104
        UltraGridColumn217.Header.VisiblePosition = 92
        UltraGridColumn218.Header.VisiblePosition = 57
        UltraGridColumn218.Hidden = True
        UltraGridColumn219.Header.VisiblePosition = 96
        UltraGridColumn220.Header.VisiblePosition = 99
        UltraGridColumn221.Header.VisiblePosition = 82
        UltraGridColumn222.Header.VisiblePosition = 81
        UltraGridColumn223.Header.VisiblePosition = 59
        UltraGridColumn223.Hidden = True
        UltraGridColumn224.Header.VisiblePosition = 61
        UltraGridColumn224.Hidden = True
        UltraGridColumn225.Header.VisiblePosition = 93
        UltraGridColumn226.Header.VisiblePosition = 106
        UltraGridColumn227.Header.VisiblePosition = 118
        UltraGridColumn228.Header.VisiblePosition = 119
        UltraGridColumn229.Header.VisiblePosition = 107
        UltraGridColumn230.Header.VisiblePosition = 108
        UltraGridColumn231.Header.VisiblePosition = 105
        UltraGridColumn232.Header.VisiblePosition = 80
        UltraGridColumn233.Header.VisiblePosition = 109
        UltraGridColumn234.Header.VisiblePosition = 111
        UltraGridColumn235.Header.VisiblePosition = 78
        UltraGridColumn235.Hidden = True
        UltraGridColumn236.Header.VisiblePosition = 112
        UltraGridColumn237.Header.VisiblePosition = 115
        UltraGridColumn238.Header.VisiblePosition = 113
        UltraGridColumn239.Header.VisiblePosition = 114
        UltraGridColumn240.Header.VisiblePosition = 71
        UltraGridColumn240.Hidden = True
        UltraGridColumn241.Header.VisiblePosition = 73
        UltraGridColumn241.Hidden = True
        UltraGridColumn242.Header.VisiblePosition = 89
        UltraGridColumn243.Header.VisiblePosition = 110
        UltraGridColumn244.Header.VisiblePosition = 84
        UltraGridColumn245.Header.VisiblePosition = 85
        UltraGridColumn246.Header.VisiblePosition = 77
        UltraGridColumn246.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn124, UltraGridColumn125, UltraGridColumn126, UltraGridColumn127, UltraGridColumn128, UltraGridColumn129, UltraGridColumn130, UltraGridColumn131, UltraGridColumn132, UltraGridColumn133, UltraGridColumn134, UltraGridColumn135, UltraGridColumn136, UltraGridColumn137, UltraGridColumn138, UltraGridColumn139, UltraGridColumn140, UltraGridColumn141, UltraGridColumn142, UltraGridColumn143, UltraGridColumn144, UltraGridColumn145, UltraGridColumn146, UltraGridColumn147, UltraGridColumn148, UltraGridColumn149, UltraGridColumn150, UltraGridColumn151, UltraGridColumn152, UltraGridColumn153, UltraGridColumn154, UltraGridColumn155, UltraGridColumn156, UltraGridColumn157, UltraGridColumn158, UltraGridColumn159, UltraGridColumn160, UltraGridColumn161, UltraGridColumn162, UltraGridColumn163, UltraGridColumn164, UltraGridColumn165, UltraGridColumn166, UltraGridColumn167, UltraGridColumn168, UltraGridColumn169, UltraGridColumn170, UltraGridColumn171, UltraGridColumn172, UltraGridColumn173, UltraGridColumn174, UltraGridColumn175, UltraGridColumn176, UltraGridColumn177, UltraGridColumn178, UltraGridColumn179, UltraGridColumn180, UltraGridColumn181, UltraGridColumn182, UltraGridColumn183, UltraGridColumn184, UltraGridColumn185, UltraGridColumn186, UltraGridColumn187, UltraGridColumn188, UltraGridColumn189, UltraGridColumn190, UltraGridColumn191, UltraGridColumn192, UltraGridColumn193, UltraGridColumn194, UltraGridColumn195, UltraGridColumn196, UltraGridColumn197, UltraGridColumn198, UltraGridColumn199, UltraGridColumn200, UltraGridColumn201, UltraGridColumn202, UltraGridColumn203, UltraGridColumn204, UltraGridColumn205, UltraGridColumn206, UltraGridColumn207, UltraGridColumn208, UltraGridColumn209, UltraGridColumn210, UltraGridColumn211, UltraGridColumn212, UltraGridColumn213, UltraGridColumn214, UltraGridColumn215, UltraGridColumn216, UltraGridColumn217, UltraGridColumn218, UltraGridColumn219, UltraGridColumn220, UltraGridColumn221, UltraGridColumn222, UltraGridColumn223, UltraGridColumn224, UltraGridColumn225, UltraGridColumn226, UltraGridColumn227, UltraGridColumn228, UltraGridColumn229, UltraGridColumn230, UltraGridColumn231, UltraGridColumn232, UltraGridColumn233, UltraGridColumn234, UltraGridColumn235, UltraGridColumn236, UltraGridColumn237, UltraGridColumn238, UltraGridColumn239, UltraGridColumn240, UltraGridColumn241, UltraGridColumn242, UltraGridColumn243, UltraGridColumn244, UltraGridColumn245, UltraGridColumn246})
        Me.dgChildContacts.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgChildContacts.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgChildContacts.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance75.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.dgChildContacts.DisplayLayout.GroupByBox.Appearance = Appearance75
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgChildContacts.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance76
        Me.dgChildContacts.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgChildContacts.DisplayLayout.GroupByBox.Hidden = True
        Appearance77.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance77.BackColor2 = System.Drawing.SystemColors.Control
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgChildContacts.DisplayLayout.GroupByBox.PromptAppearance = Appearance77
        Me.dgChildContacts.DisplayLayout.MaxBandDepth = 1
        Me.dgChildContacts.DisplayLayout.MaxColScrollRegions = 1
        Me.dgChildContacts.DisplayLayout.MaxRowScrollRegions = 1
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgChildContacts.DisplayLayout.Override.ActiveCellAppearance = Appearance78
        Appearance79.BackColor = System.Drawing.SystemColors.Highlight
        Appearance79.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgChildContacts.DisplayLayout.Override.ActiveRowAppearance = Appearance79
        Me.dgChildContacts.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgChildContacts.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Me.dgChildContacts.DisplayLayout.Override.CardAreaAppearance = Appearance80
        Appearance81.BorderColor = System.Drawing.Color.Silver
        Appearance81.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgChildContacts.DisplayLayout.Override.CellAppearance = Appearance81
        Me.dgChildContacts.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgChildContacts.DisplayLayout.Override.CellPadding = 0
        Appearance82.BackColor = System.Drawing.SystemColors.Control
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.dgChildContacts.DisplayLayout.Override.GroupByRowAppearance = Appearance82
        Appearance83.TextHAlignAsString = "Left"
        Me.dgChildContacts.DisplayLayout.Override.HeaderAppearance = Appearance83
        Me.dgChildContacts.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgChildContacts.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Appearance84.BorderColor = System.Drawing.Color.Silver
        Me.dgChildContacts.DisplayLayout.Override.RowAppearance = Appearance84
        Me.dgChildContacts.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance85.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgChildContacts.DisplayLayout.Override.TemplateAddRowAppearance = Appearance85
        Me.dgChildContacts.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgChildContacts.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgChildContacts.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgChildContacts.Location = New System.Drawing.Point(645, 190)
        Me.dgChildContacts.Name = "dgChildContacts"
        Me.dgChildContacts.Size = New System.Drawing.Size(342, 155)
        Me.dgChildContacts.TabIndex = 106
        '
        'bsChildContacts
        '
        Me.bsChildContacts.DataSource = GetType(Tortenix.DataObject.Models.tblContact)
        '
        'TortenixAddress1
        '
        Me.TortenixAddress1.AddressLine1 = Nothing
        Me.TortenixAddress1.AddressLine2 = Nothing
        Me.TortenixAddress1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixAddress1.Country = Nothing
        Me.TortenixAddress1.County = Nothing
        Me.TortenixAddress1.Location = New System.Drawing.Point(130, 21)
        Me.TortenixAddress1.Name = "TortenixAddress1"
        Me.TortenixAddress1.PostCode = Nothing
        Me.TortenixAddress1.Size = New System.Drawing.Size(248, 96)
        Me.TortenixAddress1.TabIndex = 78
        Me.TortenixAddress1.Town = Nothing
        '
        'cbxConvert
        '
        Me.cbxConvert.DataSource = Me.bsConvertTo
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxConvert.DisplayLayout.Appearance = Appearance86
        Me.cbxConvert.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxConvert.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance87.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxConvert.DisplayLayout.GroupByBox.Appearance = Appearance87
        Appearance88.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxConvert.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance88
        Me.cbxConvert.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance89.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance89.BackColor2 = System.Drawing.SystemColors.Control
        Appearance89.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance89.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxConvert.DisplayLayout.GroupByBox.PromptAppearance = Appearance89
        Me.cbxConvert.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxConvert.DisplayLayout.MaxRowScrollRegions = 1
        Appearance90.BackColor = System.Drawing.SystemColors.Window
        Appearance90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxConvert.DisplayLayout.Override.ActiveCellAppearance = Appearance90
        Appearance91.BackColor = System.Drawing.SystemColors.Highlight
        Appearance91.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxConvert.DisplayLayout.Override.ActiveRowAppearance = Appearance91
        Me.cbxConvert.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxConvert.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Me.cbxConvert.DisplayLayout.Override.CardAreaAppearance = Appearance92
        Appearance93.BorderColor = System.Drawing.Color.Silver
        Appearance93.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxConvert.DisplayLayout.Override.CellAppearance = Appearance93
        Me.cbxConvert.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxConvert.DisplayLayout.Override.CellPadding = 0
        Appearance94.BackColor = System.Drawing.SystemColors.Control
        Appearance94.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance94.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance94.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance94.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxConvert.DisplayLayout.Override.GroupByRowAppearance = Appearance94
        Appearance95.TextHAlignAsString = "Left"
        Me.cbxConvert.DisplayLayout.Override.HeaderAppearance = Appearance95
        Me.cbxConvert.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxConvert.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.BorderColor = System.Drawing.Color.Silver
        Me.cbxConvert.DisplayLayout.Override.RowAppearance = Appearance96
        Me.cbxConvert.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance97.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxConvert.DisplayLayout.Override.TemplateAddRowAppearance = Appearance97
        Me.cbxConvert.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxConvert.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxConvert.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxConvert.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxConvert.LimitToList = True
        Me.cbxConvert.Location = New System.Drawing.Point(751, 6)
        Me.cbxConvert.Name = "cbxConvert"
        Me.cbxConvert.Size = New System.Drawing.Size(133, 22)
        Me.cbxConvert.TabIndex = 95
        '
        'lblEmail
        '
        Appearance98.TextHAlignAsString = "Right"
        Me.lblEmail.Appearance = Appearance98
        Me.lblEmail.Location = New System.Drawing.Point(24, 127)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 23)
        Me.lblEmail.TabIndex = 81
        Me.lblEmail.Text = "Email :"
        '
        'UltraLabel2
        '
        Appearance99.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance99
        Me.UltraLabel2.Location = New System.Drawing.Point(641, 10)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 105
        Me.UltraLabel2.Text = "Add Role For:"
        '
        'lblFax
        '
        Appearance100.TextHAlignAsString = "Right"
        Me.lblFax.Appearance = Appearance100
        Me.lblFax.Location = New System.Drawing.Point(24, 262)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(100, 23)
        Me.lblFax.TabIndex = 83
        Me.lblFax.Text = "Fax No :"
        '
        'lblMobile1
        '
        Appearance101.TextHAlignAsString = "Right"
        Me.lblMobile1.Appearance = Appearance101
        Me.lblMobile1.Location = New System.Drawing.Point(24, 208)
        Me.lblMobile1.Name = "lblMobile1"
        Me.lblMobile1.Size = New System.Drawing.Size(100, 23)
        Me.lblMobile1.TabIndex = 85
        Me.lblMobile1.Text = "Mobile Tel No :"
        '
        'txtPosition
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPosition, Tortenix.CoreV4.EnableType.[String])
        Me.txtPosition.Location = New System.Drawing.Point(477, 48)
        Me.txtPosition.MaxLength = 60
        Me.txtPosition.Name = "txtPosition"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPosition, 2)
        Me.txtPosition.Size = New System.Drawing.Size(147, 21)
        Me.txtPosition.TabIndex = 91
        '
        'lblLandline1
        '
        Appearance102.TextHAlignAsString = "Right"
        Me.lblLandline1.Appearance = Appearance102
        Me.lblLandline1.Location = New System.Drawing.Point(24, 154)
        Me.lblLandline1.Name = "lblLandline1"
        Me.lblLandline1.Size = New System.Drawing.Size(100, 23)
        Me.lblLandline1.TabIndex = 87
        Me.lblLandline1.Text = "Home Tel No :"
        '
        'txtKnownAs
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtKnownAs, Tortenix.CoreV4.EnableType.[String])
        Me.txtKnownAs.Location = New System.Drawing.Point(477, 21)
        Me.txtKnownAs.Name = "txtKnownAs"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtKnownAs, 2)
        Me.txtKnownAs.Size = New System.Drawing.Size(147, 21)
        Me.txtKnownAs.TabIndex = 90
        '
        'txtEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.[String])
        Me.txtEmail.Location = New System.Drawing.Point(130, 123)
        Me.txtEmail.Name = "txtEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtEmail.TabIndex = 79
        '
        'lblKnownAs
        '
        Appearance103.TextHAlignAsString = "Right"
        Me.lblKnownAs.Appearance = Appearance103
        Me.lblKnownAs.Location = New System.Drawing.Point(409, 24)
        Me.lblKnownAs.Name = "lblKnownAs"
        Me.lblKnownAs.Size = New System.Drawing.Size(62, 23)
        Me.lblKnownAs.TabIndex = 103
        Me.lblKnownAs.Text = "Known As :"
        '
        'txtFax
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFax, Tortenix.CoreV4.EnableType.[String])
        Me.txtFax.Location = New System.Drawing.Point(130, 258)
        Me.txtFax.MaxLength = 20
        Me.txtFax.Name = "txtFax"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFax, 2)
        Me.txtFax.Size = New System.Drawing.Size(117, 21)
        Me.txtFax.TabIndex = 88
        '
        'lblPosition
        '
        Appearance104.TextHAlignAsString = "Right"
        Me.lblPosition.Appearance = Appearance104
        Me.lblPosition.Location = New System.Drawing.Point(385, 52)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(78, 23)
        Me.lblPosition.TabIndex = 102
        Me.lblPosition.Text = "Position :"
        '
        'txtMobile1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobile1, Tortenix.CoreV4.EnableType.[String])
        Me.txtMobile1.Location = New System.Drawing.Point(130, 204)
        Me.txtMobile1.MaxLength = 20
        Me.txtMobile1.Name = "txtMobile1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobile1, 2)
        Me.txtMobile1.Size = New System.Drawing.Size(117, 21)
        Me.txtMobile1.TabIndex = 84
        '
        'txtWebsiteURL
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtWebsiteURL, Tortenix.CoreV4.EnableType.[String])
        Me.txtWebsiteURL.Location = New System.Drawing.Point(130, 285)
        Me.txtWebsiteURL.Name = "txtWebsiteURL"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtWebsiteURL, 2)
        Me.txtWebsiteURL.Size = New System.Drawing.Size(223, 21)
        Me.txtWebsiteURL.TabIndex = 89
        '
        'txtLandline1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandline1, Tortenix.CoreV4.EnableType.[String])
        Me.txtLandline1.Location = New System.Drawing.Point(130, 150)
        Me.txtLandline1.MaxLength = 20
        Me.txtLandline1.Name = "txtLandline1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandline1, 2)
        Me.txtLandline1.Size = New System.Drawing.Size(117, 21)
        Me.txtLandline1.TabIndex = 80
        '
        'lblWebsiteURL
        '
        Appearance105.TextHAlignAsString = "Right"
        Me.lblWebsiteURL.Appearance = Appearance105
        Me.lblWebsiteURL.Location = New System.Drawing.Point(24, 289)
        Me.lblWebsiteURL.Name = "lblWebsiteURL"
        Me.lblWebsiteURL.Size = New System.Drawing.Size(100, 23)
        Me.lblWebsiteURL.TabIndex = 101
        Me.lblWebsiteURL.Text = "Website URL :"
        '
        'UltraLabel1
        '
        Appearance106.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance106
        Me.UltraLabel1.Location = New System.Drawing.Point(409, 132)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(44, 23)
        Me.UltraLabel1.TabIndex = 97
        Me.UltraLabel1.Text = "Photo:"
        ToolTipInfo1.ToolTipText = "A photo of this pupil."
        ToolTipInfo1.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, ToolTipInfo1)
        '
        'TortenixDatePicker1
        '
        Me.TortenixDatePicker1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDatePicker1.Checked = True
        Me.TortenixDatePicker1.Location = New System.Drawing.Point(459, 103)
        Me.TortenixDatePicker1.Name = "TortenixDatePicker1"
        Me.TortenixDatePicker1.Size = New System.Drawing.Size(114, 22)
        Me.TortenixDatePicker1.TabIndex = 93
        Me.TortenixDatePicker1.Value = New Date(2012, 11, 5, 12, 55, 10, 406)
        '
        'btnPhoto
        '
        Me.btnPhoto.Location = New System.Drawing.Point(475, 132)
        Me.btnPhoto.Name = "btnPhoto"
        Me.btnPhoto.Size = New System.Drawing.Size(29, 23)
        Me.btnPhoto.TabIndex = 96
        Me.btnPhoto.TabStop = False
        Me.btnPhoto.Text = "...."
        ToolTipInfo2.ToolTipTextFormatted = "Click this button to<br/>browse to and import<br/>a stored photo.<br/>"
        ToolTipInfo2.ToolTipTitle = "Add Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPhoto, ToolTipInfo2)
        '
        'lblMobile2
        '
        Appearance107.TextHAlignAsString = "Right"
        Me.lblMobile2.Appearance = Appearance107
        Me.lblMobile2.Location = New System.Drawing.Point(24, 235)
        Me.lblMobile2.Name = "lblMobile2"
        Me.lblMobile2.Size = New System.Drawing.Size(100, 23)
        Me.lblMobile2.TabIndex = 99
        Me.lblMobile2.Text = "Mobile Tel No (2) :"
        '
        'btnDeletePhoto
        '
        Appearance108.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance108.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeletePhoto.Appearance = Appearance108
        Me.btnDeletePhoto.Location = New System.Drawing.Point(506, 132)
        Me.btnDeletePhoto.Name = "btnDeletePhoto"
        Me.btnDeletePhoto.Size = New System.Drawing.Size(28, 23)
        Me.btnDeletePhoto.TabIndex = 94
        Me.btnDeletePhoto.TabStop = False
        ToolTipInfo3.ToolTipTextFormatted = "Remove this photo."
        ToolTipInfo3.ToolTipTitle = "Delete photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeletePhoto, ToolTipInfo3)
        '
        'lblLandline2
        '
        Appearance109.TextHAlignAsString = "Right"
        Me.lblLandline2.Appearance = Appearance109
        Me.lblLandline2.Location = New System.Drawing.Point(24, 181)
        Me.lblLandline2.Name = "lblLandline2"
        Me.lblLandline2.Size = New System.Drawing.Size(100, 23)
        Me.lblLandline2.TabIndex = 98
        Me.lblLandline2.Text = "Home Tel No (2) :"
        '
        'pbxPhoto
        '
        Me.pbxPhoto.BackColor = System.Drawing.Color.Transparent
        Me.pbxPhoto.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPhoto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxPhoto.DrawBorderShadow = True
        Me.pbxPhoto.Location = New System.Drawing.Point(421, 156)
        Me.pbxPhoto.MaintainAspectRatio = False
        Me.pbxPhoto.Name = "pbxPhoto"
        Me.pbxPhoto.Size = New System.Drawing.Size(129, 130)
        Me.pbxPhoto.TabIndex = 92
        ToolTipInfo4.ToolTipText = "A photo of this pupil."
        ToolTipInfo4.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pbxPhoto, ToolTipInfo4)
        '
        'txtMobile2
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobile2, Tortenix.CoreV4.EnableType.[String])
        Me.txtMobile2.Location = New System.Drawing.Point(130, 231)
        Me.txtMobile2.MaxLength = 20
        Me.txtMobile2.Name = "txtMobile2"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobile2, 2)
        Me.txtMobile2.Size = New System.Drawing.Size(117, 21)
        Me.txtMobile2.TabIndex = 86
        '
        'txtLandline2
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandline2, Tortenix.CoreV4.EnableType.[String])
        Me.txtLandline2.Location = New System.Drawing.Point(130, 177)
        Me.txtLandline2.MaxLength = 20
        Me.txtLandline2.Name = "txtLandline2"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandline2, 2)
        Me.txtLandline2.Size = New System.Drawing.Size(117, 21)
        Me.txtLandline2.TabIndex = 82
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cbxDepartment)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxUser)
        Me.UltraTabPageControl2.Controls.Add(Me.dgOpportunity)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1000, 349)
        '
        'dgOpportunity
        '
        Me.dgOpportunity.DataSource = Me.bsOpportunity
        Appearance110.BackColor = System.Drawing.SystemColors.Window
        Appearance110.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgOpportunity.DisplayLayout.Appearance = Appearance110
        Me.dgOpportunity.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn247.Header.VisiblePosition = 1
        UltraGridColumn247.Hidden = True
        UltraGridColumn247.Width = 51
        UltraGridColumn248.Header.VisiblePosition = 4
        UltraGridColumn248.Hidden = True
        UltraGridColumn248.Width = 151
        UltraGridColumn249.Header.VisiblePosition = 6
        UltraGridColumn249.Hidden = True
        UltraGridColumn249.Width = 136
        UltraGridColumn250.Header.Caption = "Account"
        UltraGridColumn250.Header.VisiblePosition = 8
        UltraGridColumn250.Width = 96
        UltraGridColumn251.Header.VisiblePosition = 3
        UltraGridColumn251.Hidden = True
        UltraGridColumn252.Header.VisiblePosition = 0
        UltraGridColumn252.Width = 116
        UltraGridColumn253.Header.Caption = "Account"
        UltraGridColumn253.Header.VisiblePosition = 5
        UltraGridColumn253.Hidden = True
        UltraGridColumn253.Width = 109
        UltraGridColumn254.Header.VisiblePosition = 7
        UltraGridColumn254.Hidden = True
        UltraGridColumn255.EditorComponent = Me.cbxUser
        UltraGridColumn255.Header.Caption = "User"
        UltraGridColumn255.Header.VisiblePosition = 9
        UltraGridColumn255.Width = 123
        UltraGridColumn256.Header.Caption = "Create Date"
        UltraGridColumn256.Header.VisiblePosition = 10
        UltraGridColumn256.Width = 90
        UltraGridColumn257.Header.Caption = "Expected Close Date"
        UltraGridColumn257.Header.VisiblePosition = 11
        UltraGridColumn257.Width = 123
        UltraGridColumn258.Header.Caption = "Close Date"
        UltraGridColumn258.Header.VisiblePosition = 12
        UltraGridColumn258.Width = 73
        UltraGridColumn259.Header.VisiblePosition = 13
        UltraGridColumn259.Width = 59
        UltraGridColumn260.Header.VisiblePosition = 14
        UltraGridColumn260.Width = 50
        UltraGridColumn261.Header.VisiblePosition = 15
        UltraGridColumn261.Hidden = True
        UltraGridColumn262.Header.VisiblePosition = 16
        UltraGridColumn262.Hidden = True
        UltraGridColumn263.Header.Caption = "Discount Percentage"
        UltraGridColumn263.Header.VisiblePosition = 17
        UltraGridColumn263.Width = 120
        UltraGridColumn264.EditorComponent = Me.cbxDepartment
        UltraGridColumn264.Header.VisiblePosition = 2
        UltraGridColumn264.Width = 139
        UltraGridColumn265.Header.VisiblePosition = 23
        UltraGridColumn265.Hidden = True
        UltraGridColumn265.Width = 60
        UltraGridColumn266.Header.VisiblePosition = 20
        UltraGridColumn266.Hidden = True
        UltraGridColumn267.Header.VisiblePosition = 24
        UltraGridColumn268.Header.VisiblePosition = 25
        UltraGridColumn269.Header.VisiblePosition = 21
        UltraGridColumn269.Hidden = True
        UltraGridColumn270.Header.VisiblePosition = 18
        UltraGridColumn270.Hidden = True
        UltraGridColumn271.Header.VisiblePosition = 19
        UltraGridColumn271.Hidden = True
        UltraGridColumn272.Header.VisiblePosition = 22
        UltraGridColumn272.Hidden = True
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn247, UltraGridColumn248, UltraGridColumn249, UltraGridColumn250, UltraGridColumn251, UltraGridColumn252, UltraGridColumn253, UltraGridColumn254, UltraGridColumn255, UltraGridColumn256, UltraGridColumn257, UltraGridColumn258, UltraGridColumn259, UltraGridColumn260, UltraGridColumn261, UltraGridColumn262, UltraGridColumn263, UltraGridColumn264, UltraGridColumn265, UltraGridColumn266, UltraGridColumn267, UltraGridColumn268, UltraGridColumn269, UltraGridColumn270, UltraGridColumn271, UltraGridColumn272})
        Me.dgOpportunity.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgOpportunity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgOpportunity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance111.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance111.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance111.BorderColor = System.Drawing.SystemColors.Window
        Me.dgOpportunity.DisplayLayout.GroupByBox.Appearance = Appearance111
        Appearance112.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgOpportunity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance112
        Me.dgOpportunity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance113.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance113.BackColor2 = System.Drawing.SystemColors.Control
        Appearance113.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance113.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgOpportunity.DisplayLayout.GroupByBox.PromptAppearance = Appearance113
        Me.dgOpportunity.DisplayLayout.MaxBandDepth = 1
        Me.dgOpportunity.DisplayLayout.MaxColScrollRegions = 1
        Me.dgOpportunity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgOpportunity.DisplayLayout.Override.ActiveCellAppearance = Appearance114
        Appearance115.BackColor = System.Drawing.SystemColors.Highlight
        Appearance115.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgOpportunity.DisplayLayout.Override.ActiveRowAppearance = Appearance115
        Me.dgOpportunity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgOpportunity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Me.dgOpportunity.DisplayLayout.Override.CardAreaAppearance = Appearance116
        Appearance117.BorderColor = System.Drawing.Color.Silver
        Appearance117.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgOpportunity.DisplayLayout.Override.CellAppearance = Appearance117
        Me.dgOpportunity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgOpportunity.DisplayLayout.Override.CellPadding = 0
        Appearance118.BackColor = System.Drawing.SystemColors.Control
        Appearance118.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance118.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance118.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance118.BorderColor = System.Drawing.SystemColors.Window
        Me.dgOpportunity.DisplayLayout.Override.GroupByRowAppearance = Appearance118
        Appearance119.TextHAlignAsString = "Left"
        Me.dgOpportunity.DisplayLayout.Override.HeaderAppearance = Appearance119
        Me.dgOpportunity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgOpportunity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Appearance120.BorderColor = System.Drawing.Color.Silver
        Me.dgOpportunity.DisplayLayout.Override.RowAppearance = Appearance120
        Me.dgOpportunity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance121.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgOpportunity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance121
        Me.dgOpportunity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgOpportunity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlStatus"
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Open"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Won"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Lost"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "Suspended"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.dgOpportunity.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgOpportunity.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgOpportunity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOpportunity.Location = New System.Drawing.Point(0, 0)
        Me.dgOpportunity.Name = "dgOpportunity"
        Me.dgOpportunity.Size = New System.Drawing.Size(1000, 349)
        Me.dgOpportunity.TabIndex = 0
        '
        'bsOpportunity
        '
        Me.bsOpportunity.DataSource = GetType(Tortenix.DataObject.Models.tblOpportunity)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixContactActivity1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1000, 349)
        '
        'TortenixContactActivity1
        '
        Me.TortenixContactActivity1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactActivity1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixContactActivity1.Name = "TortenixContactActivity1"
        Me.TortenixContactActivity1.Size = New System.Drawing.Size(1000, 349)
        Me.TortenixContactActivity1.TabIndex = 0
        '
        'lblName
        '
        Appearance122.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance122
        Me.lblName.Location = New System.Drawing.Point(50, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(75, 23)
        Me.lblName.TabIndex = 75
        Me.lblName.Text = "Name :"
        '
        'TortenixName1
        '
        Me.TortenixName1.AllowSwitch = False
        Me.TortenixName1.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.TortenixName1, Tortenix.CoreV4.EnableType.[String])
        Me.TortenixName1.FirstName = Nothing
        Me.TortenixName1.LastName = Nothing
        Me.TortenixName1.Location = New System.Drawing.Point(131, 9)
        Me.TortenixName1.MiddleName = Nothing
        Me.TortenixName1.Name = "TortenixName1"
        Me.PadlockExtender1.SetPadlockMargin(Me.TortenixName1, 2)
        Me.TortenixName1.PupilDOBRequiredForExternalLookup = False
        Me.TortenixName1.Size = New System.Drawing.Size(250, 22)
        Me.TortenixName1.TabIndex = 76
        Me.TortenixName1.Title = Nothing
        Me.TortenixName1.UseExternalLookup = False
        Me.TortenixName1.UseTitle = True
        '
        'tcContact
        '
        Me.tcContact.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcContact.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcContact.Controls.Add(Me.UltraTabPageControl1)
        Me.tcContact.Controls.Add(Me.UltraTabPageControl2)
        Me.tcContact.Controls.Add(Me.UltraTabPageControl3)
        Me.tcContact.Location = New System.Drawing.Point(0, 40)
        Me.tcContact.Name = "tcContact"
        Me.tcContact.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcContact.Size = New System.Drawing.Size(1004, 375)
        Me.tcContact.TabIndex = 75
        UltraTab1.Key = "Details"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Details"
        UltraTab2.Key = "Opportunity"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Opportunity"
        UltraTab3.Key = "Correspondence"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Correspondence"
        Me.tcContact.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1000, 349)
        '
        '_tabLeavers_Toolbars_Dock_Area_Top
        '
        Me._tabLeavers_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._tabLeavers_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabLeavers_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 164)
        Me._tabLeavers_Toolbars_Dock_Area_Top.Name = "_tabLeavers_Toolbars_Dock_Area_Top"
        Me._tabLeavers_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1004, 0)
        '
        '_tabLeavers_Toolbars_Dock_Area_Bottom
        '
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 579)
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Name = "_tabLeavers_Toolbars_Dock_Area_Bottom"
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1004, 0)
        '
        '_tabLeavers_Toolbars_Dock_Area_Left
        '
        Me._tabLeavers_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._tabLeavers_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabLeavers_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 164)
        Me._tabLeavers_Toolbars_Dock_Area_Left.Name = "_tabLeavers_Toolbars_Dock_Area_Left"
        Me._tabLeavers_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 415)
        '
        '_tabLeavers_Toolbars_Dock_Area_Right
        '
        Me._tabLeavers_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._tabLeavers_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabLeavers_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1004, 164)
        Me._tabLeavers_Toolbars_Dock_Area_Right.Name = "_tabLeavers_Toolbars_Dock_Area_Right"
        Me._tabLeavers_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 415)
        '
        'tbOpportunity
        '
        Me.tbOpportunity.DesignerFlags = 1
        Me.tbOpportunity.ShowFullMenusDelay = 500
        tbSchool.DockedColumn = 0
        tbSchool.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        tbSchool.DockedRow = 0
        tbSchool.FloatingLocation = New System.Drawing.Point(153, 436)
        tbSchool.FloatingSize = New System.Drawing.Size(44, 22)
        NewOpportunity.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        NewOpportunity.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveOpportunity.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveOpportunity.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbSchool.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewOpportunity, RemoveOpportunity})
        tbSchool.Text = "tbSchool"
        tbSchool.Visible = False
        Me.tbOpportunity.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {tbSchool})
        Appearance123.Image = Global.Tortenix.Dashboard.My.Resources.Resources.School32
        NewOpportunity1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance123
        NewOpportunity1.SharedPropsInternal.Caption = "New Opportunity"
        Appearance124.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        RemoveOpportunity1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance124
        RemoveOpportunity1.SharedPropsInternal.Caption = "Remove Opportunity"
        PopupMenuOpportunity.SharedPropsInternal.Caption = "PopupMenuOpportunities"
        PopupMenuOpportunity.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewOpportunity2, RemoveOpportunity2})
        Me.tbOpportunity.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewOpportunity1, RemoveOpportunity1, PopupMenuOpportunity})
        '
        'frmCRMContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 604)
        Me.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Top)
        Me.Name = "frmCRMContact"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Tag = ""
        Me.Text = "Contact"
        Me.Controls.SetChildIndex(Me._tabLeavers_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._tabLeavers_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._tabLeavers_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._tabLeavers_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBusinessType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.chkJobRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContactCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxJobRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgParentContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsParentContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgChildContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsChildContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxConvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsConvertTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKnownAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebsiteURL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.dgOpportunity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOpportunity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.tcContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcContact.ResumeLayout(False)
        CType(Me.tbOpportunity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
