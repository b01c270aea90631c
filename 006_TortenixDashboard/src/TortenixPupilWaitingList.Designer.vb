<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class TortenixPupilWaitingList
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilWaitingList", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilWaitingID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource", -1, 352692396)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipTransID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipLineNo")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherLetterSentDate")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdmissionStatus")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Assessment")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuition")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdditionalInfo", 0)
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(4405484)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(352692396)
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblGroupWaitingList", -1)
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupWaitingListID")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupID")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource", -1, 352692396)
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType", -1, 4405484)
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipTransID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipLineNo")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupMemberID")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMember")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayslip")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdditionalInfo", 0)
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(4405484)
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(352692396)
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Tuition")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Applications")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewWaitingList")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteWaitingList")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbApplication")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewWaitingList")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteWaitingList")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewWaitingList")
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteWaitingList")
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxGroupTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxGroupSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxGroupRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxGroupActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixPupilApplication_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgWaitingList1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilWaitingList = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgGroupWaitingList = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGroupWaitingList = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbPupilWaitingList = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroupTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroupSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroupRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroupActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixPupilApplication_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgWaitingList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgGroupWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGroupWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPupilWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxActivity
        '
        Me.cbxActivity.Location = New System.Drawing.Point(335, 119)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(127, 22)
        Me.cbxActivity.TabIndex = 30
        Me.cbxActivity.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(348, 213)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(127, 22)
        Me.cbxTeacher.TabIndex = 32
        Me.cbxTeacher.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.Location = New System.Drawing.Point(149, 213)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(127, 22)
        Me.cbxSubject.TabIndex = 33
        Me.cbxSubject.Visible = False
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.Location = New System.Drawing.Point(531, 197)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(127, 22)
        Me.cbxActivityRate.TabIndex = 34
        Me.cbxActivityRate.Visible = False
        '
        'cbxBillingType
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance1
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(316, 170)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(146, 22)
        Me.cbxBillingType.TabIndex = 35
        Me.cbxBillingType.Visible = False
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.Location = New System.Drawing.Point(58, 119)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(127, 22)
        Me.cbxResourceGroup.TabIndex = 31
        Me.cbxResourceGroup.Visible = False
        '
        'cbxSubsidy
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSubsidy.DisplayLayout.Appearance = Appearance13
        Me.cbxSubsidy.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSubsidy.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSubsidy.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSubsidy.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxSubsidy.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSubsidy.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxSubsidy.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSubsidy.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSubsidy.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSubsidy.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxSubsidy.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSubsidy.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSubsidy.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSubsidy.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxSubsidy.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSubsidy.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSubsidy.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxSubsidy.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxSubsidy.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSubsidy.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxSubsidy.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxSubsidy.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSubsidy.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxSubsidy.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSubsidy.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSubsidy.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSubsidy.Location = New System.Drawing.Point(467, 64)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(100, 22)
        Me.cbxSubsidy.TabIndex = 21
        Me.cbxSubsidy.Visible = False
        '
        'cbxAssessment
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxAssessment.DisplayLayout.Appearance = Appearance25
        Me.cbxAssessment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxAssessment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxAssessment.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxAssessment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.cbxAssessment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxAssessment.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cbxAssessment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxAssessment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxAssessment.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxAssessment.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.cbxAssessment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxAssessment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.cbxAssessment.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxAssessment.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cbxAssessment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxAssessment.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxAssessment.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.cbxAssessment.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.cbxAssessment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxAssessment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.cbxAssessment.DisplayLayout.Override.RowAppearance = Appearance35
        Me.cbxAssessment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxAssessment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cbxAssessment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxAssessment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxAssessment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxAssessment.Location = New System.Drawing.Point(361, 64)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(100, 22)
        Me.cbxAssessment.TabIndex = 22
        Me.cbxAssessment.Visible = False
        '
        'cbxGroup
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGroup.DisplayLayout.Appearance = Appearance37
        Me.cbxGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroup.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.cbxGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.cbxGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.cbxGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGroup.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGroup.DisplayLayout.Override.CellAppearance = Appearance44
        Me.cbxGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGroup.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.cbxGroup.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.cbxGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.cbxGroup.DisplayLayout.Override.RowAppearance = Appearance47
        Me.cbxGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.cbxGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGroup.Location = New System.Drawing.Point(436, 110)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(100, 22)
        Me.cbxGroup.TabIndex = 6
        Me.cbxGroup.Visible = False
        '
        'cbxGroupTeacher
        '
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGroupTeacher.DisplayLayout.Appearance = Appearance49
        Me.cbxGroupTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGroupTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupTeacher.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.cbxGroupTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.cbxGroupTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGroupTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGroupTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGroupTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.cbxGroupTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGroupTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGroupTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGroupTeacher.DisplayLayout.Override.CellAppearance = Appearance56
        Me.cbxGroupTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGroupTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.cbxGroupTeacher.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.cbxGroupTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGroupTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.cbxGroupTeacher.DisplayLayout.Override.RowAppearance = Appearance59
        Me.cbxGroupTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGroupTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.cbxGroupTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGroupTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGroupTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGroupTeacher.Location = New System.Drawing.Point(342, 109)
        Me.cbxGroupTeacher.Name = "cbxGroupTeacher"
        Me.cbxGroupTeacher.Size = New System.Drawing.Size(100, 22)
        Me.cbxGroupTeacher.TabIndex = 16
        Me.cbxGroupTeacher.Visible = False
        '
        'cbxGroupSubject
        '
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGroupSubject.DisplayLayout.Appearance = Appearance61
        Me.cbxGroupSubject.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGroupSubject.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupSubject.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupSubject.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.cbxGroupSubject.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupSubject.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.cbxGroupSubject.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGroupSubject.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGroupSubject.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGroupSubject.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.cbxGroupSubject.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGroupSubject.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGroupSubject.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Appearance68.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGroupSubject.DisplayLayout.Override.CellAppearance = Appearance68
        Me.cbxGroupSubject.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGroupSubject.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupSubject.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.cbxGroupSubject.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.cbxGroupSubject.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGroupSubject.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.cbxGroupSubject.DisplayLayout.Override.RowAppearance = Appearance71
        Me.cbxGroupSubject.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGroupSubject.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.cbxGroupSubject.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGroupSubject.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGroupSubject.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGroupSubject.Location = New System.Drawing.Point(446, 76)
        Me.cbxGroupSubject.Name = "cbxGroupSubject"
        Me.cbxGroupSubject.Size = New System.Drawing.Size(100, 22)
        Me.cbxGroupSubject.TabIndex = 5
        Me.cbxGroupSubject.Visible = False
        '
        'cbxGroupRemission
        '
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGroupRemission.DisplayLayout.Appearance = Appearance73
        Me.cbxGroupRemission.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGroupRemission.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance74.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance74.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupRemission.DisplayLayout.GroupByBox.Appearance = Appearance74
        Appearance75.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupRemission.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance75
        Me.cbxGroupRemission.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance76.BackColor2 = System.Drawing.SystemColors.Control
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupRemission.DisplayLayout.GroupByBox.PromptAppearance = Appearance76
        Me.cbxGroupRemission.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGroupRemission.DisplayLayout.MaxRowScrollRegions = 1
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGroupRemission.DisplayLayout.Override.ActiveCellAppearance = Appearance77
        Appearance78.BackColor = System.Drawing.SystemColors.Highlight
        Appearance78.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGroupRemission.DisplayLayout.Override.ActiveRowAppearance = Appearance78
        Me.cbxGroupRemission.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGroupRemission.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGroupRemission.DisplayLayout.Override.CardAreaAppearance = Appearance79
        Appearance80.BorderColor = System.Drawing.Color.Silver
        Appearance80.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGroupRemission.DisplayLayout.Override.CellAppearance = Appearance80
        Me.cbxGroupRemission.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGroupRemission.DisplayLayout.Override.CellPadding = 0
        Appearance81.BackColor = System.Drawing.SystemColors.Control
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupRemission.DisplayLayout.Override.GroupByRowAppearance = Appearance81
        Appearance82.TextHAlignAsString = "Left"
        Me.cbxGroupRemission.DisplayLayout.Override.HeaderAppearance = Appearance82
        Me.cbxGroupRemission.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGroupRemission.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Me.cbxGroupRemission.DisplayLayout.Override.RowAppearance = Appearance83
        Me.cbxGroupRemission.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGroupRemission.DisplayLayout.Override.TemplateAddRowAppearance = Appearance84
        Me.cbxGroupRemission.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGroupRemission.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGroupRemission.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGroupRemission.Location = New System.Drawing.Point(578, 77)
        Me.cbxGroupRemission.Name = "cbxGroupRemission"
        Me.cbxGroupRemission.Size = New System.Drawing.Size(100, 22)
        Me.cbxGroupRemission.TabIndex = 23
        Me.cbxGroupRemission.Visible = False
        '
        'cbxGroupActivityRate
        '
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGroupActivityRate.DisplayLayout.Appearance = Appearance85
        Me.cbxGroupActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGroupActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance86.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance86.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance86.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance86.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance86
        Appearance87.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance87
        Me.cbxGroupActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance88.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance88.BackColor2 = System.Drawing.SystemColors.Control
        Appearance88.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance88.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance88
        Me.cbxGroupActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGroupActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGroupActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance89
        Appearance90.BackColor = System.Drawing.SystemColors.Highlight
        Appearance90.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGroupActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance90
        Me.cbxGroupActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGroupActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGroupActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance91
        Appearance92.BorderColor = System.Drawing.Color.Silver
        Appearance92.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGroupActivityRate.DisplayLayout.Override.CellAppearance = Appearance92
        Me.cbxGroupActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGroupActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance93.BackColor = System.Drawing.SystemColors.Control
        Appearance93.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance93.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance93.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance93
        Appearance94.TextHAlignAsString = "Left"
        Me.cbxGroupActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance94
        Me.cbxGroupActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGroupActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance95.BackColor = System.Drawing.SystemColors.Window
        Appearance95.BorderColor = System.Drawing.Color.Silver
        Me.cbxGroupActivityRate.DisplayLayout.Override.RowAppearance = Appearance95
        Me.cbxGroupActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance96.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGroupActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance96
        Me.cbxGroupActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGroupActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGroupActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGroupActivityRate.Location = New System.Drawing.Point(578, 105)
        Me.cbxGroupActivityRate.Name = "cbxGroupActivityRate"
        Me.cbxGroupActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxGroupActivityRate.TabIndex = 11
        Me.cbxGroupActivityRate.Visible = False
        '
        'TortenixPupilApplication_Fill_Panel
        '
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxSubject)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxResourceGroup)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.TortenixPupilApplication_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixPupilApplication_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilApplication_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixPupilApplication_Fill_Panel.Name = "TortenixPupilApplication_Fill_Panel"
        Me.TortenixPupilApplication_Fill_Panel.Size = New System.Drawing.Size(822, 310)
        Me.TortenixPupilApplication_Fill_Panel.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxSubsidy)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxAssessment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgWaitingList1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgGroupWaitingList)
        Me.SplitContainer1.Size = New System.Drawing.Size(822, 310)
        Me.SplitContainer1.SplitterDistance = 151
        Me.SplitContainer1.TabIndex = 36
        '
        'dgWaitingList1
        '
        Me.dgWaitingList1.DataSource = Me.bsPupilWaitingList
        Me.dgWaitingList1.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.Caption = "Teacher Name"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.Caption = "Pupil First Name"
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Pupil Last Name"
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.Caption = "Payer Name"
        UltraGridColumn4.Header.VisiblePosition = 6
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 13
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 3
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Resource Source"
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Width = 107
        UltraGridColumn9.Header.Caption = "Application"
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 71
        UltraGridColumn10.Header.Caption = "Start"
        UltraGridColumn10.Header.VisiblePosition = 8
        UltraGridColumn10.Width = 70
        UltraGridColumn11.Header.VisiblePosition = 43
        UltraGridColumn11.Width = 272
        UltraGridColumn12.Header.VisiblePosition = 16
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 19
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 23
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 25
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 12
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.Caption = "Payslip Line No"
        UltraGridColumn17.Header.VisiblePosition = 14
        UltraGridColumn18.Header.VisiblePosition = 15
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.EditorComponent = Me.cbxActivity
        UltraGridColumn19.Header.VisiblePosition = 5
        UltraGridColumn19.Width = 119
        UltraGridColumn20.EditorComponent = Me.cbxTeacher
        UltraGridColumn20.Header.Caption = "Teacher"
        UltraGridColumn20.Header.VisiblePosition = 9
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.EditorComponent = Me.cbxSubject
        UltraGridColumn21.Header.VisiblePosition = 10
        UltraGridColumn21.Width = 97
        UltraGridColumn22.Header.VisiblePosition = 21
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.VisiblePosition = 45
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.EditorComponent = Me.cbxActivityRate
        UltraGridColumn24.Header.Caption = "Activity Rate"
        UltraGridColumn24.Header.VisiblePosition = 41
        UltraGridColumn24.Width = 73
        UltraGridColumn25.EditorComponent = Me.cbxBillingType
        UltraGridColumn25.Header.Caption = "Billing Type"
        UltraGridColumn25.Header.VisiblePosition = 17
        UltraGridColumn25.Width = 119
        UltraGridColumn26.EditorComponent = Me.cbxResourceGroup
        UltraGridColumn26.Header.Caption = "Resource Group"
        UltraGridColumn26.Header.VisiblePosition = 18
        UltraGridColumn27.Header.Caption = "Teacher Letter Sent Date"
        UltraGridColumn27.Header.VisiblePosition = 33
        UltraGridColumn28.Header.Caption = "Admission Status"
        UltraGridColumn28.Header.VisiblePosition = 36
        UltraGridColumn29.EditorComponent = Me.cbxSubsidy
        UltraGridColumn29.Header.VisiblePosition = 28
        UltraGridColumn30.EditorComponent = Me.cbxAssessment
        UltraGridColumn30.Header.VisiblePosition = 29
        UltraGridColumn31.Header.VisiblePosition = 30
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 20
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 22
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 34
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.VisiblePosition = 24
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.VisiblePosition = 26
        UltraGridColumn36.Hidden = True
        UltraGridColumn37.Header.VisiblePosition = 35
        UltraGridColumn37.Hidden = True
        UltraGridColumn38.Header.VisiblePosition = 38
        UltraGridColumn38.Hidden = True
        UltraGridColumn39.Header.VisiblePosition = 44
        UltraGridColumn39.Hidden = True
        UltraGridColumn40.Header.VisiblePosition = 40
        UltraGridColumn40.Hidden = True
        UltraGridColumn41.Header.VisiblePosition = 32
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 27
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 37
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 39
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.VisiblePosition = 46
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 42
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn47.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Appearance97.Image = My.Resources.Resources.Edit16
        UltraGridColumn47.CellButtonAppearance = Appearance97
        UltraGridColumn47.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn47.Header.Caption = "Ad. Info"
        UltraGridColumn47.Header.VisiblePosition = 31
        UltraGridColumn47.Hidden = True
        UltraGridColumn47.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn47.Width = 48
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47})
        UltraGridBand1.Header.Caption = ""
        Me.dgWaitingList1.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgWaitingList1.DisplayLayout.MaxBandDepth = 1
        Me.dgWaitingList1.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgWaitingList1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Cash"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Cheque"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Other"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "Online"
        ValueListItem5.DataValue = CType(5, Byte)
        ValueListItem5.DisplayText = "On Account"
        ValueList1.Key = "vlPaymentType"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        ValueListItem6.DataValue = "O"
        ValueListItem6.DisplayText = "Own"
        ValueListItem7.DataValue = "H"
        ValueListItem7.DisplayText = "Hire"
        ValueListItem8.DataValue = "S"
        ValueListItem8.DisplayText = "School"
        ValueList2.Key = "vlResourceSource"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        Me.dgWaitingList1.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2})
        Me.dgWaitingList1.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgWaitingList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgWaitingList1.Location = New System.Drawing.Point(0, 0)
        Me.dgWaitingList1.Name = "dgWaitingList1"
        Me.dgWaitingList1.Size = New System.Drawing.Size(822, 151)
        Me.dgWaitingList1.TabIndex = 2
        '
        'bsPupilWaitingList
        '
        Me.bsPupilWaitingList.DataSource = GetType(Tortenix.DataObject.Models.tblPupilWaitingList)
        '
        'dgGroupWaitingList
        '
        Me.dgGroupWaitingList.DataSource = Me.bsGroupWaitingList
        Me.dgGroupWaitingList.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn48.Header.Caption = "Pupil First Name"
        UltraGridColumn48.Header.VisiblePosition = 1
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.Caption = "Pupil Last Name"
        UltraGridColumn49.Header.VisiblePosition = 3
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.Caption = "Payer Name"
        UltraGridColumn50.Header.VisiblePosition = 5
        UltraGridColumn51.Header.VisiblePosition = 2
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 11
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.EditorComponent = Me.cbxGroup
        UltraGridColumn53.Header.Caption = "Group"
        UltraGridColumn53.Header.VisiblePosition = 4
        UltraGridColumn53.Width = 119
        UltraGridColumn54.Header.Caption = "Resource Source"
        UltraGridColumn54.Header.VisiblePosition = 6
        UltraGridColumn54.Width = 107
        UltraGridColumn55.Header.Caption = "Application"
        UltraGridColumn55.Header.VisiblePosition = 9
        UltraGridColumn55.Hidden = True
        UltraGridColumn55.Width = 71
        UltraGridColumn56.Header.Caption = "Start"
        UltraGridColumn56.Header.VisiblePosition = 7
        UltraGridColumn56.Width = 70
        UltraGridColumn57.Header.VisiblePosition = 37
        UltraGridColumn57.Width = 272
        UltraGridColumn58.Header.VisiblePosition = 14
        UltraGridColumn58.Hidden = True
        UltraGridColumn59.Header.VisiblePosition = 17
        UltraGridColumn59.Hidden = True
        UltraGridColumn60.Header.VisiblePosition = 21
        UltraGridColumn60.Hidden = True
        UltraGridColumn61.Header.VisiblePosition = 23
        UltraGridColumn61.Hidden = True
        UltraGridColumn62.Header.VisiblePosition = 10
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.Header.Caption = "Payslip Line No"
        UltraGridColumn63.Header.VisiblePosition = 12
        UltraGridColumn63.Hidden = True
        UltraGridColumn64.Header.VisiblePosition = 13
        UltraGridColumn64.Hidden = True
        UltraGridColumn65.EditorComponent = Me.cbxGroupTeacher
        UltraGridColumn65.Header.Caption = "Teacher"
        UltraGridColumn65.Header.VisiblePosition = 0
        UltraGridColumn66.EditorComponent = Me.cbxGroupSubject
        UltraGridColumn66.Header.VisiblePosition = 8
        UltraGridColumn66.Width = 97
        UltraGridColumn67.EditorComponent = Me.cbxGroupRemission
        UltraGridColumn67.Header.VisiblePosition = 19
        UltraGridColumn68.Header.VisiblePosition = 18
        UltraGridColumn68.Hidden = True
        UltraGridColumn69.EditorComponent = Me.cbxGroupActivityRate
        UltraGridColumn69.Header.Caption = "Charge"
        UltraGridColumn69.Header.VisiblePosition = 35
        UltraGridColumn69.Width = 73
        UltraGridColumn70.EditorComponent = Me.cbxBillingType
        UltraGridColumn70.Header.Caption = "Billing Type"
        UltraGridColumn70.Header.VisiblePosition = 15
        UltraGridColumn70.Width = 119
        UltraGridColumn71.EditorComponent = Me.cbxResourceGroup
        UltraGridColumn71.Header.Caption = "Resource Group"
        UltraGridColumn71.Header.VisiblePosition = 16
        UltraGridColumn72.Header.VisiblePosition = 24
        UltraGridColumn72.Hidden = True
        UltraGridColumn73.Header.VisiblePosition = 20
        UltraGridColumn73.Hidden = True
        UltraGridColumn74.Header.VisiblePosition = 22
        UltraGridColumn74.Hidden = True
        UltraGridColumn75.Header.VisiblePosition = 26
        UltraGridColumn75.Hidden = True
        UltraGridColumn76.Header.VisiblePosition = 27
        UltraGridColumn76.Hidden = True
        UltraGridColumn77.Header.VisiblePosition = 29
        UltraGridColumn77.Hidden = True
        UltraGridColumn78.Header.VisiblePosition = 32
        UltraGridColumn78.Hidden = True
        UltraGridColumn79.Header.VisiblePosition = 34
        UltraGridColumn79.Hidden = True
        UltraGridColumn80.Header.VisiblePosition = 30
        UltraGridColumn80.Hidden = True
        UltraGridColumn81.Header.VisiblePosition = 25
        UltraGridColumn81.Hidden = True
        UltraGridColumn82.Header.VisiblePosition = 31
        UltraGridColumn82.Hidden = True
        UltraGridColumn83.Header.VisiblePosition = 33
        UltraGridColumn83.Hidden = True
        UltraGridColumn84.Header.VisiblePosition = 38
        UltraGridColumn84.Hidden = True
        UltraGridColumn85.Header.VisiblePosition = 36
        UltraGridColumn85.Hidden = True
        UltraGridColumn86.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn86.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Appearance98.Image = My.Resources.Resources.Edit16
        UltraGridColumn86.CellButtonAppearance = Appearance98
        UltraGridColumn86.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn86.Header.Caption = "Ad. Info"
        UltraGridColumn86.Header.VisiblePosition = 28
        UltraGridColumn86.Hidden = True
        UltraGridColumn86.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn86.Width = 48
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn85, UltraGridColumn86})
        UltraGridBand2.Header.Caption = ""
        Me.dgGroupWaitingList.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgGroupWaitingList.DisplayLayout.MaxBandDepth = 1
        Me.dgGroupWaitingList.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgGroupWaitingList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ValueListItem9.DataValue = CType(0, Byte)
        ValueListItem9.DisplayText = "Cash"
        ValueListItem10.DataValue = CType(1, Byte)
        ValueListItem10.DisplayText = "Cheque"
        ValueListItem11.DataValue = CType(2, Byte)
        ValueListItem11.DisplayText = "Other"
        ValueListItem12.DataValue = CType(3, Byte)
        ValueListItem12.DisplayText = "Online"
        ValueListItem13.DataValue = CType(5, Byte)
        ValueListItem13.DisplayText = "On Account"
        ValueList3.Key = "vlPaymentType"
        ValueList3.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13})
        ValueListItem14.DataValue = "O"
        ValueListItem14.DisplayText = "Own"
        ValueListItem15.DataValue = "H"
        ValueListItem15.DisplayText = "Hire"
        ValueListItem16.DataValue = "S"
        ValueListItem16.DisplayText = "School"
        ValueList4.Key = "vlResourceSource"
        ValueList4.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem14, ValueListItem15, ValueListItem16})
        Me.dgGroupWaitingList.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList3, ValueList4})
        Me.dgGroupWaitingList.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgGroupWaitingList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGroupWaitingList.Location = New System.Drawing.Point(0, 0)
        Me.dgGroupWaitingList.Name = "dgGroupWaitingList"
        Me.dgGroupWaitingList.Size = New System.Drawing.Size(822, 155)
        Me.dgGroupWaitingList.TabIndex = 3
        '
        'bsGroupWaitingList
        '
        Me.bsGroupWaitingList.DataSource = GetType(Tortenix.DataObject.Models.tblGroupWaitingList)
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Left
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Left"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 310)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbPupilWaitingList
        '
        'tbPupilWaitingList
        '
        Me.tbPupilWaitingList.DesignerFlags = 1
        Me.tbPupilWaitingList.DockWithinContainer = Me
        Me.tbPupilWaitingList.HideToolbars = True
        Me.tbPupilWaitingList.Office2007UICompatibility = False
        RibbonTab1.Caption = "Tuition"
        RibbonGroup1.Caption = "Applications"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbPupilWaitingList.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbPupilWaitingList.Ribbon.Visible = True
        Me.tbPupilWaitingList.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        UltraToolbar1.Text = "tbApplication"
        UltraToolbar1.Visible = False
        Me.tbPupilWaitingList.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance99.Image = My.Resources.Resources.Edit32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance99
        Appearance100.Image = My.Resources.Resources.Applications16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance100
        ButtonTool5.SharedPropsInternal.Caption = "View Waiting List Item"
        Appearance101.Image = My.Resources.Resources.Delete32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance101
        Appearance102.Image = My.Resources.Resources.Delete16
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance102
        ButtonTool6.SharedPropsInternal.Caption = "Delete Waiting List Item"
        Me.tbPupilWaitingList.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Right
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(822, 162)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Right"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 310)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbPupilWaitingList
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Top
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Top"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(822, 162)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbPupilWaitingList
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 472)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Bottom"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(822, 0)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbPupilWaitingList
        '
        'TortenixPupilWaitingList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxGroupRemission)
        Me.Controls.Add(Me.cbxGroupTeacher)
        Me.Controls.Add(Me.cbxGroupActivityRate)
        Me.Controls.Add(Me.cbxGroup)
        Me.Controls.Add(Me.cbxGroupSubject)
        Me.Controls.Add(Me.TortenixPupilApplication_Fill_Panel)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixPupilWaitingList"
        Me.Size = New System.Drawing.Size(822, 472)
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroupTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroupSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroupRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroupActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixPupilApplication_Fill_Panel.ResumeLayout(False)
        Me.TortenixPupilApplication_Fill_Panel.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgWaitingList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgGroupWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGroupWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPupilWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbPupilWaitingList As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixPupilApplication_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgWaitingList1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsPupilWaitingList As System.Windows.Forms.BindingSource
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents bsGroupWaitingList As System.Windows.Forms.BindingSource
    Friend WithEvents cbxGroupSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxGroupActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxGroupTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgGroupWaitingList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxGroupRemission As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
