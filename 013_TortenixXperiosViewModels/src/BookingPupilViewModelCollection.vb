' Keeps a list of BookingPupilViewModel items, supplies a localised header text for each of their
' columns, loads items from BookingPupilProxy (one by ID, one page at a time, or filtered by
' booking, contact, gender or form), and writes changed items back. All loaders funnel through
' VmList, and each filtered loader and the single-item loader finish by raising change
' notifications or loading lookups. When IsDependancyViewModel is True, the gender and form lookup
' properties are read from ParentViewModel by property name and no lookups are fetched here. When
' it is False, LoadLookupsAsync fills them once, guarded by LookupsLoaded. Saving runs in a fixed
' order: send the batch, run per-item hooks, then accept changes and drop archived items.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Collection view model for booking pupil rows; the items it holds and the notifications it raises
''' come from ListBaseViewModelCollection, which this class feeds through VmList.
''' </summary>
Public Class BookingPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingPupilViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless a caller passes False the lookup
    ''' properties below delegate to ParentViewModel and LoadLookupsAsync fetches nothing.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' The root is set first and InitialiseViewModel runs last, so initialisation already sees
        ' the root, the parent, the dependency flag and ComplexViewModel set to False.
        Call SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        Call InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Every _ColLabel property follows this pattern: a user-defined label for the column key is
    ''' tried first, and only when UserGetLabelDsc returns False does the language table supply the
    ''' text, using the same key.
    ''' </summary>
    Public ReadOnly Property Adult_ColLabel As String
        Get
            ' Starts empty; when UserGetLabelDsc returns True, whatever this local holds after
            ' that call is what the property returns.
            Dim Adult = ""
            ' The second argument to GetLanguageString is the spaced-out form of the key, passed
            ' alongside the key itself.
            If Not UserGetLabelDsc("Adult", Adult) Then Adult = XperiosLanguage.GetLanguageString("Adult", "Adult")
            Return Adult
        End Get
    End Property

    Public ReadOnly Property BeenInCare_ColLabel As String
        Get
            Dim BeenInCare = ""
            If Not UserGetLabelDsc("BeenInCare", BeenInCare) Then BeenInCare = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Return BeenInCare
        End Get
    End Property

    Public ReadOnly Property BookerIsJnrPupil_ColLabel As String
        Get
            Dim BookerIsJnrPupil = ""
            If Not UserGetLabelDsc("BookerIsJnrPupil", BookerIsJnrPupil) Then BookerIsJnrPupil = XperiosLanguage.GetLanguageString("BookerIsJnrPupil", "Booker Is Jnr Pupil")
            Return BookerIsJnrPupil
        End Get
    End Property

    ''' <summary>
    ''' The BookingID column is also the value GetItemsByBookingIDAsync filters on.
    ''' </summary>
    Public ReadOnly Property BookingID_ColLabel As String
        Get
            Dim BookingID = ""
            If Not UserGetLabelDsc("BookingID", BookingID) Then BookingID = XperiosLanguage.GetLanguageString("BookingID", "Booking ID")
            Return BookingID
        End Get
    End Property

    ''' <summary>
    ''' BookingPupil is the per-row key that LoadDependantListAsync uses to match incoming models to
    ''' existing item view models.
    ''' </summary>
    Public ReadOnly Property BookingPupil_ColLabel As String
        Get
            Dim BookingPupil = ""
            If Not UserGetLabelDsc("BookingPupil", BookingPupil) Then BookingPupil = XperiosLanguage.GetLanguageString("BookingPupil", "Booking Pupil")
            Return BookingPupil
        End Get
    End Property

    Public ReadOnly Property Contact1Email_ColLabel As String
        Get
            Dim Contact1Email = ""
            If Not UserGetLabelDsc("Contact1Email", Contact1Email) Then Contact1Email = XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1 Email")
            Return Contact1Email
        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_ColLabel As String
        Get
            Dim Contact1FirstName = ""
            If Not UserGetLabelDsc("Contact1FirstName", Contact1FirstName) Then Contact1FirstName = XperiosLanguage.GetLanguageString("Contact1FirstName", "Contact 1 First Name")
            Return Contact1FirstName
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID and Contact2ID are the columns that GetItemsByContact1IDAsync and
    ''' GetItemsByContact2IDAsync filter on.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ColLabel As String
        Get
            Dim Contact1ID = ""
            If Not UserGetLabelDsc("Contact1ID", Contact1ID) Then Contact1ID = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            Return Contact1ID
        End Get
    End Property

    Public ReadOnly Property Contact1LandLine_ColLabel As String
        Get
            Dim Contact1LandLine = ""
            If Not UserGetLabelDsc("Contact1LandLine", Contact1LandLine) Then Contact1LandLine = XperiosLanguage.GetLanguageString("Contact1LandLine", "Contact 1 Land Line")
            Return Contact1LandLine
        End Get
    End Property

    Public ReadOnly Property Contact1LastName_ColLabel As String
        Get
            Dim Contact1LastName = ""
            If Not UserGetLabelDsc("Contact1LastName", Contact1LastName) Then Contact1LastName = XperiosLanguage.GetLanguageString("Contact1LastName", "Contact 1 Last Name")
            Return Contact1LastName
        End Get
    End Property

    Public ReadOnly Property Contact1Mobile_ColLabel As String
        Get
            Dim Contact1Mobile = ""
            If Not UserGetLabelDsc("Contact1Mobile", Contact1Mobile) Then Contact1Mobile = XperiosLanguage.GetLanguageString("Contact1Mobile", "Contact 1 Mobile")
            Return Contact1Mobile
        End Get
    End Property

    Public ReadOnly Property Contact1RelationshipType_ColLabel As String
        Get
            Dim Contact1RelationshipType = ""
            If Not UserGetLabelDsc("Contact1RelationshipType", Contact1RelationshipType) Then Contact1RelationshipType = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            Return Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property Contact1ShareInfoAllowed_ColLabel As String
        Get
            Dim Contact1ShareInfoAllowed = ""
            If Not UserGetLabelDsc("Contact1ShareInfoAllowed", Contact1ShareInfoAllowed) Then Contact1ShareInfoAllowed = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            Return Contact1ShareInfoAllowed
        End Get
    End Property

    Public ReadOnly Property Contact1Title_ColLabel As String
        Get
            Dim Contact1Title = ""
            If Not UserGetLabelDsc("Contact1Title", Contact1Title) Then Contact1Title = XperiosLanguage.GetLanguageString("Contact1Title", "Contact 1 Title")
            Return Contact1Title
        End Get
    End Property

    Public ReadOnly Property Contact2Email_ColLabel As String
        Get
            Dim Contact2Email = ""
            If Not UserGetLabelDsc("Contact2Email", Contact2Email) Then Contact2Email = XperiosLanguage.GetLanguageString("Contact2Email", "Contact 2 Email")
            Return Contact2Email
        End Get
    End Property

    Public ReadOnly Property Contact2FirstName_ColLabel As String
        Get
            Dim Contact2FirstName = ""
            If Not UserGetLabelDsc("Contact2FirstName", Contact2FirstName) Then Contact2FirstName = XperiosLanguage.GetLanguageString("Contact2FirstName", "Contact 2 First Name")
            Return Contact2FirstName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ColLabel As String
        Get
            Dim Contact2ID = ""
            If Not UserGetLabelDsc("Contact2ID", Contact2ID) Then Contact2ID = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            Return Contact2ID
        End Get
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_ColLabel As String
        Get
            Dim Contact2IncludeInCorrespondence = ""
            If Not UserGetLabelDsc("Contact2IncludeInCorrespondence", Contact2IncludeInCorrespondence) Then Contact2IncludeInCorrespondence = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            Return Contact2IncludeInCorrespondence
        End Get
    End Property

    Public ReadOnly Property Contact2LandLine_ColLabel As String
        Get
            Dim Contact2LandLine = ""
            If Not UserGetLabelDsc("Contact2LandLine", Contact2LandLine) Then Contact2LandLine = XperiosLanguage.GetLanguageString("Contact2LandLine", "Contact 2 Land Line")
            Return Contact2LandLine
        End Get
    End Property

    Public ReadOnly Property Contact2LastName_ColLabel As String
        Get
            Dim Contact2LastName = ""
            If Not UserGetLabelDsc("Contact2LastName", Contact2LastName) Then Contact2LastName = XperiosLanguage.GetLanguageString("Contact2LastName", "Contact 2 Last Name")
            Return Contact2LastName
        End Get
    End Property

    Public ReadOnly Property Contact2Mobile_ColLabel As String
        Get
            Dim Contact2Mobile = ""
            If Not UserGetLabelDsc("Contact2Mobile", Contact2Mobile) Then Contact2Mobile = XperiosLanguage.GetLanguageString("Contact2Mobile", "Contact 2 Mobile")
            Return Contact2Mobile
        End Get
    End Property

    Public ReadOnly Property Contact2RelationshipType_ColLabel As String
        Get
            Dim Contact2RelationshipType = ""
            If Not UserGetLabelDsc("Contact2RelationshipType", Contact2RelationshipType) Then Contact2RelationshipType = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            Return Contact2RelationshipType
        End Get
    End Property

    Public ReadOnly Property Contact2ShareInfoAllowed_ColLabel As String
        Get
            Dim Contact2ShareInfoAllowed = ""
            If Not UserGetLabelDsc("Contact2ShareInfoAllowed", Contact2ShareInfoAllowed) Then Contact2ShareInfoAllowed = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            Return Contact2ShareInfoAllowed
        End Get
    End Property

    Public ReadOnly Property Contact2Title_ColLabel As String
        Get
            Dim Contact2Title = ""
            If Not UserGetLabelDsc("Contact2Title", Contact2Title) Then Contact2Title = XperiosLanguage.GetLanguageString("Contact2Title", "Contact 2 Title")
            Return Contact2Title
        End Get
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_ColLabel As String
        Get
            Dim ContactShareInfoQuestionDate = ""
            If Not UserGetLabelDsc("ContactShareInfoQuestionDate", ContactShareInfoQuestionDate) Then ContactShareInfoQuestionDate = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return ContactShareInfoQuestionDate
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_ColLabel As String
        Get
            Dim DietaryNeeds = ""
            If Not UserGetLabelDsc("DietaryNeeds", DietaryNeeds) Then DietaryNeeds = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Return DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property Disability1_ColLabel As String
        Get
            Dim Disability1 = ""
            If Not UserGetLabelDsc("Disability1", Disability1) Then Disability1 = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            Return Disability1
        End Get
    End Property

    Public ReadOnly Property Disability2_ColLabel As String
        Get
            Dim Disability2 = ""
            If Not UserGetLabelDsc("Disability2", Disability2) Then Disability2 = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            Return Disability2
        End Get
    End Property

    Public ReadOnly Property Disability3_ColLabel As String
        Get
            Dim Disability3 = ""
            If Not UserGetLabelDsc("Disability3", Disability3) Then Disability3 = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            Return Disability3
        End Get
    End Property

    Public ReadOnly Property Disability4_ColLabel As String
        Get
            Dim Disability4 = ""
            If Not UserGetLabelDsc("Disability4", Disability4) Then Disability4 = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            Return Disability4
        End Get
    End Property

    Public ReadOnly Property Disability5_ColLabel As String
        Get
            Dim Disability5 = ""
            If Not UserGetLabelDsc("Disability5", Disability5) Then Disability5 = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            Return Disability5
        End Get
    End Property

    Public ReadOnly Property Disability6_ColLabel As String
        Get
            Dim Disability6 = ""
            If Not UserGetLabelDsc("Disability6", Disability6) Then Disability6 = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            Return Disability6
        End Get
    End Property

    Public ReadOnly Property Disability7_ColLabel As String
        Get
            Dim Disability7 = ""
            If Not UserGetLabelDsc("Disability7", Disability7) Then Disability7 = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            Return Disability7
        End Get
    End Property

    Public ReadOnly Property Disability8_ColLabel As String
        Get
            Dim Disability8 = ""
            If Not UserGetLabelDsc("Disability8", Disability8) Then Disability8 = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            Return Disability8
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_ColLabel As String
        Get
            Dim DisabilityNote = ""
            If Not UserGetLabelDsc("DisabilityNote", DisabilityNote) Then DisabilityNote = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            Return DisabilityNote
        End Get
    End Property

    ''' <summary>
    ''' For short keys such as DOB, FSM and SEND, the text passed after the key is identical to the
    ''' key.
    ''' </summary>
    Public ReadOnly Property DOB_ColLabel As String
        Get
            Dim DOB = ""
            If Not UserGetLabelDsc("DOB", DOB) Then DOB = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return DOB
        End Get
    End Property

    Public ReadOnly Property DoctorsAddress_ColLabel As String
        Get
            Dim DoctorsAddress = ""
            If Not UserGetLabelDsc("DoctorsAddress", DoctorsAddress) Then DoctorsAddress = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            Return DoctorsAddress
        End Get
    End Property

    Public ReadOnly Property DoctorsName_ColLabel As String
        Get
            Dim DoctorsName = ""
            If Not UserGetLabelDsc("DoctorsName", DoctorsName) Then DoctorsName = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            Return DoctorsName
        End Get
    End Property

    Public ReadOnly Property DoctorsSurgery_ColLabel As String
        Get
            Dim DoctorsSurgery = ""
            If Not UserGetLabelDsc("DoctorsSurgery", DoctorsSurgery) Then DoctorsSurgery = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            Return DoctorsSurgery
        End Get
    End Property

    Public ReadOnly Property DoctorsTelNo_ColLabel As String
        Get
            Dim DoctorsTelNo = ""
            If Not UserGetLabelDsc("DoctorsTelNo", DoctorsTelNo) Then DoctorsTelNo = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            Return DoctorsTelNo
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_ColLabel As String
        Get
            Dim EducationEstablishment = ""
            If Not UserGetLabelDsc("EducationEstablishment", EducationEstablishment) Then EducationEstablishment = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property Email_ColLabel As String
        Get
            Dim Email = ""
            If Not UserGetLabelDsc("Email", Email) Then Email = XperiosLanguage.GetLanguageString("Email", "Email")
            Return Email
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_ColLabel As String
        Get
            Dim EthnicGroup = ""
            If Not UserGetLabelDsc("EthnicGroup", EthnicGroup) Then EthnicGroup = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return EthnicGroup
        End Get
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_ColLabel As String
        Get
            Dim EthnicitySelfIdentify = ""
            If Not UserGetLabelDsc("EthnicitySelfIdentify", EthnicitySelfIdentify) Then EthnicitySelfIdentify = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return EthnicitySelfIdentify
        End Get
    End Property

    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim FirstName = ""
            If Not UserGetLabelDsc("FirstName", FirstName) Then FirstName = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return FirstName
        End Get
    End Property

    Public ReadOnly Property FSM_ColLabel As String
        Get
            Dim FSM = ""
            If Not UserGetLabelDsc("FSM", FSM) Then FSM = XperiosLanguage.GetLanguageString("FSM", "FSM")
            Return FSM
        End Get
    End Property

    ''' <summary>
    ''' The Gender column's values are drawn from the GenderLK lookup that LoadLookupsAsync fills.
    ''' </summary>
    Public ReadOnly Property Gender_ColLabel As String
        Get
            Dim Gender = ""
            If Not UserGetLabelDsc("Gender", Gender) Then Gender = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return Gender
        End Get
    End Property

    Public ReadOnly Property GenderSelfIdentify_ColLabel As String
        Get
            Dim GenderSelfIdentify = ""
            If Not UserGetLabelDsc("GenderSelfIdentify", GenderSelfIdentify) Then GenderSelfIdentify = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Return GenderSelfIdentify
        End Get
    End Property

    Public ReadOnly Property Landline_ColLabel As String
        Get
            Dim Landline = ""
            If Not UserGetLabelDsc("Landline", Landline) Then Landline = XperiosLanguage.GetLanguageString("Landline", "Landline")
            Return Landline
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Dim LastName = ""
            If Not UserGetLabelDsc("LastName", LastName) Then LastName = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return LastName
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_ColLabel As String
        Get
            Dim LookedAfterChild = ""
            If Not UserGetLabelDsc("LookedAfterChild", LookedAfterChild) Then LookedAfterChild = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Return LookedAfterChild
        End Get
    End Property

    ''' <summary>
    ''' This column's key is MedicalInformationForm, but its lookup list is named TortenixFormLK and
    ''' is filtered under the name TortenixForm.
    ''' </summary>
    Public ReadOnly Property MedicalInformationForm_ColLabel As String
        Get
            Dim MedicalInformationForm = ""
            If Not UserGetLabelDsc("MedicalInformationForm", MedicalInformationForm) Then MedicalInformationForm = XperiosLanguage.GetLanguageString("MedicalInformationForm", "Medical Information Form")
            Return MedicalInformationForm
        End Get
    End Property

    Public ReadOnly Property MedicalInformationXML_ColLabel As String
        Get
            Dim MedicalInformationXML = ""
            If Not UserGetLabelDsc("MedicalInformationXML", MedicalInformationXML) Then MedicalInformationXML = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            Return MedicalInformationXML
        End Get
    End Property

    Public ReadOnly Property MedicalNotes_ColLabel As String
        Get
            Dim MedicalNotes = ""
            If Not UserGetLabelDsc("MedicalNotes", MedicalNotes) Then MedicalNotes = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            Return MedicalNotes
        End Get
    End Property

    Public ReadOnly Property Mobile_ColLabel As String
        Get
            Dim Mobile = ""
            If Not UserGetLabelDsc("Mobile", Mobile) Then Mobile = XperiosLanguage.GetLanguageString("Mobile", "Mobile")
            Return Mobile
        End Get
    End Property

    Public ReadOnly Property NationalityCode_ColLabel As String
        Get
            Dim NationalityCode = ""
            If Not UserGetLabelDsc("NationalityCode", NationalityCode) Then NationalityCode = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return NationalityCode
        End Get
    End Property

    Public ReadOnly Property Pronouns_ColLabel As String
        Get
            Dim Pronouns = ""
            If Not UserGetLabelDsc("Pronouns", Pronouns) Then Pronouns = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Return Pronouns
        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim PupilID = ""
            If Not UserGetLabelDsc("PupilID", PupilID) Then PupilID = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return PupilID
        End Get
    End Property

    Public ReadOnly Property PupilPremium_ColLabel As String
        Get
            Dim PupilPremium = ""
            If Not UserGetLabelDsc("PupilPremium", PupilPremium) Then PupilPremium = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            Return PupilPremium
        End Get
    End Property

    Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim SchoolID = ""
            If Not UserGetLabelDsc("SchoolID", SchoolID) Then SchoolID = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return SchoolID
        End Get
    End Property

    Public ReadOnly Property SchoolStartDate_ColLabel As String
        Get
            Dim SchoolStartDate = ""
            If Not UserGetLabelDsc("SchoolStartDate", SchoolStartDate) Then SchoolStartDate = XperiosLanguage.GetLanguageString("SchoolStartDate", "School Start Date")
            Return SchoolStartDate
        End Get
    End Property

    Public ReadOnly Property SchoolYearOffset_ColLabel As String
        Get
            Dim SchoolYearOffset = ""
            If Not UserGetLabelDsc("SchoolYearOffset", SchoolYearOffset) Then SchoolYearOffset = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property SEND_ColLabel As String
        Get
            Dim SEND = ""
            If Not UserGetLabelDsc("SEND", SEND) Then SEND = XperiosLanguage.GetLanguageString("SEND", "SEND")
            Return SEND
        End Get
    End Property

    Public ReadOnly Property ShareContactInfo_ColLabel As String
        Get
            Dim ShareContactInfo = ""
            If Not UserGetLabelDsc("ShareContactInfo", ShareContactInfo) Then ShareContactInfo = XperiosLanguage.GetLanguageString("ShareContactInfo", "Share Contact Info")
            Return ShareContactInfo
        End Get
    End Property

    Public ReadOnly Property TimeInCare_ColLabel As String
        Get
            Dim TimeInCare = ""
            If Not UserGetLabelDsc("TimeInCare", TimeInCare) Then TimeInCare = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Return TimeInCare
        End Get
    End Property

    Public ReadOnly Property YoungCarer_ColLabel As String
        Get
            Dim YoungCarer = ""
            If Not UserGetLabelDsc("YoungCarer", YoungCarer) Then YoungCarer = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return YoungCarer
        End Get
    End Property


    ''' <summary>
    ''' Adds exactly one stage to the root when at least one item is pending, however many there
    ''' are. For example, three modified rows and one deleted row give +1, and no pending rows give
    ''' +0. UpdateListAsync likewise adds one to UpdateProgress per call that sends a batch.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            ' Rows whose ItemModelBase is Nothing are skipped rather than dereferenced.
            If VmList.Where(Function(x As BookingPupilViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' When dependent, the getter ignores m_GenderLK and returns the parent's GenderLK, fetched by
    ''' name through IBaseViewModel.GetValue. The setter always writes the local field, so a value
    ''' assigned while dependent is not seen through this getter.
    ''' </summary>
    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            ' DirectCast throws InvalidCastException if the parent does not implement
            ' IBaseViewModel, and a Nothing parent fails on the GetValue call, so a dependent
            ' collection needs a real parent. The name string must match a property on that
            ' parent.
            If IsDependancyViewModel Then Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGenderViewModel))("GenderLK")
            Return m_GenderLK
        End Get
        Set(ByVal value As List(Of LKGenderViewModel))
            m_GenderLK = value
        End Set
    End Property
    Private m_GenderLK As List(Of LKGenderViewModel)

    ''' <summary>
    ''' In standalone mode the full GenderLK list is passed to FilterLookup under the field name
    ''' "Gender", and the result is recomputed on every read. Before LoadLookupsAsync runs, GenderLK
    ''' is still Nothing here.
    ''' </summary>
    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            If IsDependancyViewModel Then Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGenderViewModel))("AvailableGenderLK")
            Return FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
        End Get
    End Property

    ''' <summary>
    ''' Follows the same dependent-or-local rule as GenderLK. In standalone mode it is filled by the
    ''' TortenixForm half of LoadLookupsAsync.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            Return m_TortenixFormLK
        End Get
        Set(ByVal value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

    ''' <summary>
    ''' The filter uses the field name "TortenixForm" while the column is labelled
    ''' MedicalInformationForm. Both strings must keep matching what FilterLookup and the parent
    ''' expect.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel Then Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
        End Get
    End Property

    ''' <summary>
    ''' Replaces the whole list with the single row for ID. On a failed reply or a Nothing model the
    ''' list is left unchanged and no notifications fire, yet the reply is still returned so the
    ''' caller can inspect Success.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ProxyReplyContext = Await New BookingPupilProxy(Me.UseMaster, False).GetBookingPupilModelAsync(ID)
        If ProxyReplyContext.Success AndAlso ProxyReplyContext.Model IsNot Nothing Then
            ' Clearing happens only after the fetch has succeeded, so a failed lookup never
            ' empties a list the user is looking at.
            Call VmList.Clear()
            ' The new item view model receives this collection as its first argument. Nothing in
            ' this method adds it to VmList directly.
            Await New BookingPupilViewModel(Me, True, ProxyReplyContext.Model, Nothing, False).InitialiseDataloadAsync()
            ' Only a standalone collection loads lookups. Because LoadLookupsAsync checks
            ' LookupsLoaded, repeated calls fetch them once.
            If Not IsDependancyViewModel Then
                Dim ThisViewModel As BookingPupilViewModelCollection = Me
                ThisViewModel.LookupsLoaded = Await ThisViewModel.LoadLookupsAsync
            End If

            ' Both the raw list and the filtered view are announced, so bindings on either refresh
            ' after the reload.
            MyBase.RaisePropertyChanged("VmList")
            MyBase.RaisePropertyChanged("VmFilteredList")
        End If
        Return ProxyReplyContext
    End Function

    ''' <summary>
    ''' Paged load: ClearList is (Offset = 0), so the first page replaces the list and later pages
    ''' append. For example, Offset 0 with Take 50 clears and loads rows 1 to 50, then Offset 50
    ''' with Take 50 appends rows 51 to 100. XperiosViewModel.IncludeArchive decides whether
    ''' archived rows come back.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ProxyReplyContext As ServerModelListReplyContext(Of BookingPupilModel)
        ' The Using block disposes the proxy only after LoadListAsync has consumed the reply.
        Using Proxy As New BookingPupilProxy(Me.UseMaster, False)
            ProxyReplyContext = Await Proxy.GetBookingPupilModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(ProxyReplyContext, (Offset = 0))
        End Using
        ' The list reply is converted to a plain ServerReplyContext, so callers see success and
        ' messages but not the model list.
        Return ProxyReplyContext.ToServerReplyContext
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so by default the rows for this booking are appended to
    ''' whatever VmList already holds. Pass True to replace the list.
    ''' </summary>
    Public Async Function GetItemsByBookingIDAsync(ByVal BookingID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
        Dim ProxyReplyContext = Await New BookingPupilProxy(Me.UseMaster, False).GetBookingPupilModelListByBookingIDAsync(BookingID)
        ' A failed reply leaves VmList untouched, but the lookup step below still runs and the
        ' failed reply is returned as is.
        Await LoadListAsync(ProxyReplyContext, ClearList)
        If Not IsDependancyViewModel Then
            Dim ThisViewModel As BookingPupilViewModelCollection = Me
            ThisViewModel.LookupsLoaded = Await ThisViewModel.LoadLookupsAsync
        End If
        Return ProxyReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByBookingIDAsync, keyed on Contact1ID, with appending as the default.
    ''' </summary>
    Public Async Function GetItemsByContact1IDAsync(ByVal Contact1ID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
        Dim ProxyReplyContext = Await New BookingPupilProxy(Me.UseMaster, False).GetBookingPupilModelListByContact1IDAsync(Contact1ID)
        Await LoadListAsync(ProxyReplyContext, ClearList)
        If Not IsDependancyViewModel Then
            Dim ThisViewModel As BookingPupilViewModelCollection = Me
            ThisViewModel.LookupsLoaded = Await ThisViewModel.LoadLookupsAsync
        End If
        Return ProxyReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByBookingIDAsync, keyed on Contact2ID, with appending as the default.
    ''' </summary>
    Public Async Function GetItemsByContact2IDAsync(ByVal Contact2ID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
        Dim ProxyReplyContext = Await New BookingPupilProxy(Me.UseMaster, False).GetBookingPupilModelListByContact2IDAsync(Contact2ID)
        Await LoadListAsync(ProxyReplyContext, ClearList)
        If Not IsDependancyViewModel Then
            Dim ThisViewModel As BookingPupilViewModelCollection = Me
            ThisViewModel.LookupsLoaded = Await ThisViewModel.LoadLookupsAsync
        End If
        Return ProxyReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByBookingIDAsync, filtering rows by a gender Guid, which is a value
    ''' from the GenderLK lookup.
    ''' </summary>
    Public Async Function GetItemsByGenderAsync(ByVal Gender As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
        Dim ProxyReplyContext = Await New BookingPupilProxy(Me.UseMaster, False).GetBookingPupilModelListByGenderAsync(Gender)
        Await LoadListAsync(ProxyReplyContext, ClearList)
        If Not IsDependancyViewModel Then
            Dim ThisViewModel As BookingPupilViewModelCollection = Me
            ThisViewModel.LookupsLoaded = Await ThisViewModel.LoadLookupsAsync
        End If
        Return ProxyReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByBookingIDAsync, filtering rows by a MedicalInformationForm Guid, the
    ''' value chosen from TortenixFormLK.
    ''' </summary>
    Public Async Function GetItemsByMedicalInformationFormAsync(ByVal MedicalInformationForm As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
        Dim ProxyReplyContext = Await New BookingPupilProxy(Me.UseMaster, False).GetBookingPupilModelListByMedicalInformationFormAsync(MedicalInformationForm)
        Await LoadListAsync(ProxyReplyContext, ClearList)
        If Not IsDependancyViewModel Then
            Dim ThisViewModel As BookingPupilViewModelCollection = Me
            ThisViewModel.LookupsLoaded = Await ThisViewModel.LoadLookupsAsync
        End If
        Return ProxyReplyContext
    End Function


    ''' <summary>
    ''' Shared by the paged loader and the filtered loaders. Every caller passes ClearList
    ''' explicitly, so its default of True is not relied on here.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of BookingPupilModel), Optional ByVal ClearList As Boolean = True) As Task
        ' On failure the method does nothing at all, so the previous contents and bindings stay as
        ' they were.
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            ' Items are initialised one at a time in reply order, and each await completes before
            ' the next model is wrapped.
            For Each BookingPupilModel In ServerReply.ModelList
                Await New BookingPupilViewModel(Me, True, BookingPupilModel, Nothing, False).InitialiseDataloadAsync()
            Next
            ' Notifications are raised once after the whole batch rather than once per row.
            MyBase.RaisePropertyChanged("VmList")
            MyBase.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges a parent-supplied list into VmList without fetching anything. Existing rows whose
    ''' BookingPupil matches are re-pointed at the new model, unmatched models get new item view
    ''' models, and rows absent from ItemList are left in place. ItemList must not be Nothing,
    ''' because For Each over Nothing throws. No change notifications are raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of BookingPupilModel)) As Task
        For Each Item As BookingPupilModel In ItemList
            ' Matching is by the BookingPupil key. If VmList held two rows with the same key, only
            ' the first would be updated.
            Dim ChildVm As BookingPupilViewModel = VmList.Where(Function(x As BookingPupilViewModel) x.BookingPupil = Item.BookingPupil).FirstOrDefault
            If ChildVm Is Nothing Then
                ChildVm = New BookingPupilViewModel(Me, True, Item, Nothing, False)
            Else
                ' Reusing the existing view model keeps its identity for any bindings, while the
                ' model underneath is swapped.
                ChildVm.ItemModel = Item
            End If
            ' Both new and reused rows are re-initialised and then have their linked tables
            ' loaded, in that order.
            Await ChildVm.InitialiseDataloadAsync
            Await ChildVm.GetLinkedTablesAsync
        Next
    End Function

    ''' <summary>
    ''' Saves pending rows in one batch, then runs per-item hooks, then settles local state. Any
    ''' failure returns at once with that reply, which skips the later steps. A failed batch
    ''' therefore runs no hooks and accepts no changes, so the rows remain pending for another
    ''' attempt.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.CorrectObjectState) As Task(Of ServerReplyContext)
        Dim ProxyReplyContext As ServerReplyContext
        ' If nothing needs sending and VmList is empty, this fresh context is what gets returned.
        ProxyReplyContext = New ServerReplyContext
        Dim Proxy As New BookingPupilProxy(Me.UseMaster, False)
        ' ObjectStateAction is passed to IsUpdateRequired, so the caller's choice decides which
        ' rows count as needing an update. Rows without an ItemModelBase are never sent.
        Dim ModelList As List(Of BookingPupilModel) = VmList.Where(Function(BookingPupilViewModel As BookingPupilViewModel) BookingPupilViewModel.ItemModelBase IsNot Nothing AndAlso BookingPupilViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(BookingPupilViewModel As BookingPupilViewModel) BookingPupilViewModel.ItemModel).ToList
        ' With no pending rows there is no server call, no after-update hooks and no
        ' UpdateProgress bump. The per-item process hooks below still run.
        If ModelList.Count > 0 Then
            ProxyReplyContext = Await Proxy.UpdateBookingPupilModelListAsync(ModelList)
            If Not ProxyReplyContext.Success Then
                Return ProxyReplyContext
            End If
            ' The hooks run only for rows the server call just added, modified or deleted. The
            ' first failing hook stops the loop and is returned.
            For Each ItemViewModel In (VmList.Where(Function(x As BookingPupilViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted))
                ProxyReplyContext = Await ItemViewModel.AfterUpdateUserCodeAsync
                If Not ProxyReplyContext.Success Then
                    Return ProxyReplyContext
                End If
            Next
            ' One progress step per batch sent, not per row.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End If
        ' This hook runs for every row, including unchanged ones, and runs even when nothing was
        ' sent.
        For Each ItemViewModel In (VmList)
            ProxyReplyContext = Await ItemViewModel.AfterUpdateProcessUserCodeAsync
            If Not ProxyReplyContext.Success Then
                ' The failing row's Modified flag is cleared before returning, and rows later in
                ' the list do not get their hook run.
                ItemViewModel.Modified = False
                Return ProxyReplyContext
            End If
        Next

        'Force Archived items to be removed from the collection
        For Each ItemViewModel In (VmList.Where(Function(x As BookingPupilViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList)
            ' The row set was captured by ToList before this loop, using the state before
            ' acceptance, so removing rows from VmList inside the loop does not disturb the
            ' enumeration. ObjectState is read after AcceptAllChanges, so removal depends on the
            ' state that call leaves behind.
            ItemViewModel.ItemModel.AcceptAllChanges()
            If ItemViewModel.ItemModel.ObjectState = ObjectStateEnum.Archived Then
                VmList.Remove(ItemViewModel)
            End If
        Next
        ' If rows were processed, this is the reply from the last per-item process hook; otherwise
        ' it is the batch or hook reply set above.
        Return ProxyReplyContext
    End Function

    ''' <summary>
    ''' Loads the gender and form lookups in sequence, at most once per collection. It always
    ''' returns True, even when a proxy call fails, so callers that assign its result set
    ''' LookupsLoaded to True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' When dependent, both fetch blocks are skipped, yet LookupsLoaded is still set, so later
        ' calls return immediately.
        If Not LookupsLoaded Then
            If Not IsDependancyViewModel Then
                Dim GenderLoader = Await New GenderProxy(Me.UseMaster, False).GenderLookupAsync("")
                Dim GenderList As New List(Of LKGenderViewModel)
                ' A failed fetch assigns an empty list rather than leaving Nothing, so
                ' AvailableGenderLK and bound lists get an empty set instead of a null.
                If GenderLoader.Success Then
                    For Each LKItem In GenderLoader.ModelList
                        GenderList.Add(New LKGenderViewModel() With {.LKGenderModel = LKItem})
                    Next
                    Me.GenderLK = GenderList
                Else
                    Me.GenderLK = New List(Of LKGenderViewModel)
                End If
                ' AvailableGenderLK and Gender_DisplayName are computed from GenderLK, so bindings
                ' re-read them once the lookup arrives.
                Call MyBase.RaisePropertyChanged("AvailableGenderLK")
                Call MyBase.RaisePropertyChanged("Gender_DisplayName")
            End If

            ' Runs after the gender lookup has finished, so the two lookups never load
            ' concurrently.
            If Not IsDependancyViewModel Then
                Dim TortenixFormLoader = Await New TortenixFormProxy(Me.UseMaster, False).TortenixFormLookupAsync("")
                Dim TortenixFormList As New List(Of LKTortenixFormViewModel)
                If TortenixFormLoader.Success Then
                    For Each LKItem In TortenixFormLoader.ModelList
                        TortenixFormList.Add(New LKTortenixFormViewModel() With {.LKTortenixFormModel = LKItem})
                    Next
                    Me.TortenixFormLK = TortenixFormList
                Else
                    ' Same empty-list rule on failure as for the gender lookup.
                    Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
                End If
                Call MyBase.RaisePropertyChanged("AvailableTortenixFormLK")
                ' The TortenixForm lookup feeds the MedicalInformationForm column, which is why
                ' that display name is refreshed here.
                Call MyBase.RaisePropertyChanged("MedicalInformationForm_DisplayName")
            End If


            ' Set only after both blocks have completed. An exception thrown in either fetch would
            ' leave it False, allowing a retry.
            LookupsLoaded = True
        End If
        ' The result does not reflect whether either lookup succeeded.
        Return True
    End Function

End Class
