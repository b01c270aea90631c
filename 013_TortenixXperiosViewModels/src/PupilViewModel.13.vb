' Backs a pupil's record screen with data-bound properties. Some properties turn stored codes into
' list items and back: NationalityCode into a nationality entry, and SchoolYearOffset into a
' school-year pair, where -1 means no year. Almost every settable property updates its backing
' field through ChangePropertyValue and raises PropertyChanged only when that call reports a
' change. The expander flags also re-announce every field in their section, so bindings re-read
' them. The remaining getters produce localized labels, name and age text, and activity
' collections, recomputing from the current configuration on each read.
Imports Tortenix.Xperios.ClientINI
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Core.ReportEngine
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ListHelpers
Imports Tortenix.Xperios.Models.MetaData
Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

    Public Property ViewModelMode As ViewModelModeEnum
        Get
            Return m_ViewModelMode
        End Get
        Set(value As ViewModelModeEnum)
            ' ChangePropertyValue is given the backing field and the new value and returns True
            ' only when the stored value changed, so assigning the mode it already holds raises no
            ' notification. The other simple setters in this class follow the same rule.
            If ChangePropertyValue(Of ViewModelModeEnum)(m_ViewModelMode, value) Then RaisePropertyChanged("ViewModelMode")
        End Set
    End Property

    ''' <summary>
    ''' Flag the class exposes to record whether pupil activity data has been loaded; it notifies
    ''' listeners only when the flag actually flips.
    ''' </summary>
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_PupilActivityLoaded, Value) Then : RaisePropertyChanged("PupilActivityLoaded") : End If
        End Set
    End Property


    ''' <summary>
    ''' Fixed at Pupil, so code working through IContactTypeViewModel can tell what kind of contact
    ''' this is without testing the concrete type.
    ''' </summary>
    Public ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return XperiosEnums.ContactCategoryEnum.Pupil
        End Get
    End Property

    ''' <summary>
    ''' Loaded flag for applicant data; like PupilActivityLoaded, it notifies only on a real change.
    ''' </summary>
    Public Property ApplicantsLoaded As Boolean
        Get
            Return m_ApplicantsLoaded
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_ApplicantsLoaded, Value) Then : RaisePropertyChanged("ApplicantsLoaded") : End If
        End Set
    End Property

    Public ReadOnly Property FullName As String
        Get
            ' Builds the name right to left. It starts from the last name and prepends the middle
            ' name, first name and title in turn, skipping any that are empty. In Visual Basic,
            ' Nothing compares equal to "", so missing parts are skipped as well. For example,
            ' title "Dr", first "Ann", middle "" and last "Lee" give "Dr Ann Lee".
            Dim sReturnValue As String = ContactViewModel.LastName
            If ContactViewModel.MiddleName <> "" Then : sReturnValue = ContactViewModel.MiddleName & " " & sReturnValue : End If
            If ContactViewModel.FirstName <> "" Then : sReturnValue = ContactViewModel.FirstName & " " & sReturnValue : End If
            If ContactViewModel.Title <> "" Then : sReturnValue = ContactViewModel.Title & " " & sReturnValue : End If
            Return sReturnValue
        End Get

    End Property

    Public ReadOnly Property FullName_Visible() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilConsent_Header() As String
        Get
            ' Each label and header getter asks XperiosLanguage for text under a lookup key and
            ' passes English text as the second argument. Renaming a key means translations stored
            ' under the old key are no longer found.
            Return XperiosLanguage.GetLanguageString("PupilConsent_Header", "Pupil Consent Details")
        End Get
    End Property

    Public ReadOnly Property ContactDetails_Header() As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactDetails_Header", "Contact Details")
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_Header() As String
        Get
            ' The key here is "DietaryNeeds", not "DietaryNeeds_Header", so translations for this
            ' header must be stored under that shorter key.
            Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
        End Get
    End Property

    Public ReadOnly Property Medical_Header() As String
        Get
            Return XperiosLanguage.GetLanguageString("Medical_Header", "Medical and Disability")
        End Get
    End Property

    Public ReadOnly Property Contact1_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Contact1_Label", "Contact 1")
        End Get
    End Property

    Public ReadOnly Property Contact2_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Contact2_Label", "Contact 2")
        End Get
    End Property

    Public ReadOnly Property ShareInfo_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ShareInfo_Label", "Share Info")

        End Get
    End Property

    Public ReadOnly Property FullName_Label() As String
        Get
            ' FullName_Label and Name_Label below read the same "Name_Label" key, so one
            ' translation changes both captions.
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property Name_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property Relationship_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Relationship_Label", "Relationship")
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ColLabel() As String
        Get
            ' Looked up under the key "Activity", with "Type" as the English text.
            Return XperiosLanguage.GetLanguageString("Activity", "Type")
        End Get
    End Property
    Public ReadOnly Property SchoolYear_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
        End Get
    End Property

    Public ReadOnly Property Schools_Header() As String
        Get
            ' The Schools header reads the "Schools_Label" key.
            Return XperiosLanguage.GetLanguageString("Schools_Label", "Schools")
        End Get
    End Property

    <NotInQuickLoad> <XMLExclude> <NoMerge>
    Public Property NationalityCode_NationalityCodeLK As Zendevio.Models.Culture.Nationality
        Get
            ' Returns Nothing when no code is set; an unset code also counts as empty here,
            ' because of how Visual Basic compares Nothing with "".
            If NationalityCode = "" Then Return Nothing
            If AvailableNationalityCodeLK Is Nothing Then Return Nothing
            ' The cached item is reused while its code still matches NationalityCode. The list is
            ' searched again only when the cache is empty or NationalityCode was changed by some
            ' other path, so each such change is picked up on the next read.
            If m_NationalityCode_NationalityCodeLK Is Nothing OrElse m_NationalityCode_NationalityCodeLK.NationalityCode <> NationalityCode Then
                For Each Item In AvailableNationalityCodeLK
                    If Item.NationalityCode = NationalityCode Then
                        m_NationalityCode_NationalityCodeLK = Item
                        Exit For
                    End If
                Next
            End If
            Return m_NationalityCode_NationalityCodeLK
        End Get
        Set(value As Zendevio.Models.Culture.Nationality)
            ' Setting Nothing only clears the cache and leaves NationalityCode as it was. A
            ' non-empty item copies its code into NationalityCode and sets Modified, but only when
            ' the code differs, so re-selecting the current nationality does not mark the record
            ' modified.
            m_NationalityCode_NationalityCodeLK = value
            If m_NationalityCode_NationalityCodeLK IsNot Nothing Then
                If NationalityCode Is Nothing Or NationalityCode <> m_NationalityCode_NationalityCodeLK.NationalityCode Then
                    NationalityCode = m_NationalityCode_NationalityCodeLK.NationalityCode
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableNationalityCodeLK As List(Of Zendevio.Models.Culture.Nationality)
        Get
            ' Returns the shared nationality list from the culture models. The lookup getter above
            ' and the checkbox setter below both read from this list.
            Return Zendevio.Models.Culture.ZendevioNationalityList
        End Get
    End Property
    Public ReadOnly Property NationalityCode_DisplayName As String
        <DebuggerStepThrough()>
        Get
            ' In the designer this shows a fixed placeholder. At run time it shows the Nationality
            ' text of the resolved item; the null-conditional operator gives Nothing when no item
            ' resolves.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return NationalityCode_NationalityCodeLK?.Nationality
        End Get
    End Property
    ''' <summary>Indicates whether a value exists</summary>
    Public Property NationalityCode_IsChecked As Boolean
        Get
            ' The checkbox is derived from the code itself, so it stays in step however
            ' NationalityCode is set.
            Return NationalityCode <> ""
        End Get
        Set(value As Boolean)
            ' The checked state is captured before any change so it can be passed to
            ' PropertyModified afterwards.
            Dim OldValue As Boolean = NationalityCode <> ""
            ' Unchecking clears the code to "". Checking selects the first entry of the
            ' nationality list through the lookup setter, which copies that entry's code and sets
            ' Modified. Indexing item 0 of an empty List throws ArgumentOutOfRangeException, so
            ' checking needs a non-empty list.
            If value = False Then
                NationalityCode = ""
            Else : NationalityCode_NationalityCodeLK = AvailableNationalityCodeLK(0) : RaisePropertyChanged("NationalityCode_NationalityCodeLK") : End If
            ' NationalityCode_Visible is announced along with the checkbox so that anything bound
            ' to it re-reads it after a toggle.
            RaisePropertyChanged("NationalityCode_IsChecked") : RaisePropertyChanged("NationalityCode_Visible")
            PropertyModified("NationalityCode_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolYearOffset_DisplayName() As String
        Get
            ' KeyValuePair is a structure, so when the lookup below returns Nothing this reads the
            ' Value of a default pair (key 0), which is Nothing.
            Return SchoolYear_SchoolYearLK.Value
        End Get
    End Property

    <NotInQuickLoad> <XMLExclude> <NoMerge>
    Public Property SchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
        Get
            ' An offset of -1 means no school year is recorded, and the getter then returns the
            ' default pair.
            If SchoolYearOffset = -1 Then Return Nothing
            ' Short.MaxValue is stored as the offset itself and matched directly against the
            ' dictionary key, without going through the date-of-birth calculation.
            If SchoolYearOffset = Short.MaxValue Then Return AvailableSchoolYearsLK.Where(Function(x) x.Key = Short.MaxValue).FirstOrDefault
            ' Any other offset is turned into an absolute school-year key by
            ' PupilModel.SchoolYear, from the configured academic and school-year start months,
            ' the start age, the date of birth and the stored offset. The result is then matched
            ' against the available keys; FirstOrDefault yields a default pair when no key
            ' matches.
            Dim iSchoolYear As Integer = PupilModel.SchoolYear(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, DOB, SchoolYearOffset, XperiosViewModel.CurrentConfiguration.StartSchoolAge, DateTime.MinValue)

            Return AvailableSchoolYearsLK.Where(Function(x) x.Key = iSchoolYear).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            ' The setter is the inverse of the getter. A Short.MaxValue key is stored directly;
            ' any other key is stored as an offset from the year implied by age alone. For
            ' example, an age-derived year of 3 and a chosen key of 5 store an offset of 2.
            If value.Key = Short.MaxValue Then
                SchoolYearOffset = value.Key
            Else
                Dim iStartAge As Integer = PupilModel.SchoolYearFromAge(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolAge, DOB, DateTime.MinValue)
                SchoolYearOffset = value.Key - iStartAge
            End If
            ' Modified is set on every assignment, even when the resulting offset is unchanged.
            Modified = True
        End Set
    End Property

    Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
        Get
            ' Built anew on each read from the configured education system and the not-at-school
            ' setting, so configuration changes show up without clearing any cache.
            Return PupilModel.GetSchoolYears(XperiosViewModel.CurrentConfiguration.EducationSystem, XperiosViewModel.CurrentConfiguration.AllowNotCurrentlyAtSchool, False)
        End Get
    End Property

    ''' <summary>Indicates whether a value exists</summary>
    Public Property SchoolYearOffset_IsChecked As Boolean
        Get
            ' Checked whenever the offset is anything other than the -1 sentinel.
            Return SchoolYearOffset <> -1
        End Get
        Set(value As Boolean)

            Dim OldValue As Boolean = SchoolYearOffset <> -1
            ' Unchecking stores -1, which the school-year lookup getter then reads as "no year".
            If value = False Then
                SchoolYearOffset = -1
            Else
                ' A year can only be derived with a date of birth. Without one the offset stays
                ' -1, so the box reads as unchecked even after being ticked.
                If DOB.HasValue Then
                    ' Starting from offset 0 yields the year implied purely by age. Assigning that
                    ' entry through SchoolYear_SchoolYearLK runs its setter, which recomputes the
                    ' offset from the chosen key and sets Modified.
                    SchoolYearOffset = 0
                    Dim iSchoolYear As Integer = PupilModel.SchoolYear(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, DOB, SchoolYearOffset, XperiosViewModel.CurrentConfiguration.StartSchoolAge, DateTime.MinValue)

                    SchoolYear_SchoolYearLK = AvailableSchoolYearsLK.Where(Function(x) x.Key = iSchoolYear).FirstOrDefault
                Else : SchoolYearOffset = -1 : End If
                ' Raised in both branches of the checked case, so the year selector re-reads its
                ' value whether or not a year was derived.
                RaisePropertyChanged("SchoolYear_SchoolYearLK")
            End If
            RaisePropertyChanged("SchoolYearOffset_IsChecked")
            RaisePropertyChanged("SchoolYearOffset_Visible")
            ' PropertyModified receives the state captured before the change, as in the
            ' nationality checkbox above.
            PropertyModified("SchoolYearOffset_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1ID_Name As String
        <DebuggerStepThrough()>
        Get
            ' Joins title, first name and last name through CoreFunctions.CombineNames; unlike
            ' FullName, no middle name is included.
            Return CoreFunctions.CombineNames(Contact1ID_Title, Contact1ID_FirstName, Contact1ID_LastName)
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Name As String
        <DebuggerStepThrough()>
        Get
            Return CoreFunctions.CombineNames(Contact2ID_Title, Contact2ID_FirstName, Contact2ID_LastName)
        End Get
    End Property

#Region "PupilActivity"


    Public Property FilterOn As Boolean
        Get
            ' The filter state lives on the pupil activity collection rather than in a field of
            ' this class, so the getter reads the collection's FilterOn.
            Return PupilActivityViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)

            ' The collection's FilterOn property is handed to ChangePropertyValue. Only a real
            ' change raises FilterOn and asks ToolbarCoordinator to refresh the toolbar once.
            If Me.ChangePropertyValue(Of Boolean)(PupilActivityViewModelCollection.FilterOn, value) Then
                RaisePropertyChanged("FilterOn")
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each collection property below swaps in a whole collection and raises its own name only when
    ''' ChangePropertyValue reports a change.
    ''' </summary>
    Public Property AuditionApplicantViewModelCollection As AuditionApplicantViewModelCollection
        Get
            Return m_AuditionApplicantViewModelCollection
        End Get
        Set(value As AuditionApplicantViewModelCollection)
            If Me.ChangePropertyValue(Of AuditionApplicantViewModelCollection)(m_AuditionApplicantViewModelCollection, value) Then RaisePropertyChanged("AuditionApplicantViewModelCollection")
        End Set
    End Property

    Public Property EventDelegateViewModelCollection As EventDelegateViewModelCollection
        Get
            Return m_EventDelegateViewModelCollection
        End Get
        Set(value As EventDelegateViewModelCollection)
            If Me.ChangePropertyValue(Of EventDelegateViewModelCollection)(m_EventDelegateViewModelCollection, value) Then RaisePropertyChanged("EventDelegateViewModelCollection")
        End Set
    End Property

    Public Property ExamSessionApplicantViewModelCollection As ExamSessionApplicantViewModelCollection
        Get
            Return m_ExamSessionApplicantViewModelCollection
        End Get
        Set(value As ExamSessionApplicantViewModelCollection)
            If Me.ChangePropertyValue(Of ExamSessionApplicantViewModelCollection)(m_ExamSessionApplicantViewModelCollection, value) Then RaisePropertyChanged("ExamSessionApplicantViewModelCollection")
        End Set
    End Property

    Public Property StudyMemberViewModelCollection As StudyMemberViewModelCollection
        Get
            Return m_StudyMemberViewModelCollection
        End Get
        Set(value As StudyMemberViewModelCollection)
            If Me.ChangePropertyValue(Of StudyMemberViewModelCollection)(m_StudyMemberViewModelCollection, value) Then RaisePropertyChanged("StudyMemberViewModelCollection")
        End Set
    End Property

    Public Property GroupMemberViewModelCollection As GroupMemberViewModelCollection
        Get
            Return m_GroupMemberViewModelCollection
        End Get
        Set(value As GroupMemberViewModelCollection)
            If Me.ChangePropertyValue(Of GroupMemberViewModelCollection)(m_GroupMemberViewModelCollection, value) Then RaisePropertyChanged("GroupMemberViewModelCollection")
        End Set
    End Property

    Public ReadOnly Property Age() As String
        Get
            ' Returns "" when there is no date of birth, matching Age_Visible below.
            If DOB.HasValue = False Then Return ""
            ' Starts one below the year difference and adds the year back once this year's
            ' birthday has been reached. For example, with a year gap of 14 and a birthday on day
            ' 15 of the current month, day 14 gives 13 and day 15 gives 14.
            Dim iReturnAge As Integer = Now.Year - (DOB.Value.Year) - (1)
            If DOB.Value.Month < Now.Month Then
                iReturnAge = iReturnAge + 1
            ElseIf (DOB.Value.Month = Now.Month) AndAlso (DOB.Value.Day <= Now.Day) Then
                iReturnAge = iReturnAge + 1
            End If
            ' The Integer is converted to text because the property is declared as String.
            Return iReturnAge
        End Get
    End Property

    ReadOnly Property Age_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Age", "Age")
        End Get
    End Property

    Public ReadOnly Property ActivityType_ColLabel() As String
        Get
            Return XperiosLanguage.GetLanguageString("Type_Label", "Type")
        End Get
    End Property


    Public ReadOnly Property Age_Visible() As Boolean
        <DebuggerStepThrough()>
        Get
            ' Visible exactly when Age has a date of birth to work from.
            Return DOB.HasValue
        End Get
    End Property

    Public ReadOnly Property SchoolYear As Integer
        <DebuggerStepThrough()>
        Get
            ' Recomputed on every read from the current configuration, the date of birth and
            ' SchoolYearOffset, with nothing cached, so any change to those inputs is reflected
            ' the next time it is read.
            Return PupilModel.SchoolYear(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, DOB, SchoolYearOffset, XperiosViewModel.CurrentConfiguration.StartSchoolAge, DateTime.MinValue)
        End Get
    End Property

    Public ReadOnly Property SchoolYearDsc As String
        <DebuggerStepThrough()>
        Get
            ' Gives the text form of the same school year, passing the education system as well so
            ' PupilModel can choose the wording.
            Return PupilModel.SchoolYearDsc(XperiosViewModel.CurrentConfiguration.EducationSystem, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolAge, DOB, SchoolYearOffset, DateTime.MinValue)
        End Get
    End Property

#End Region

#Region "Contact Info related"
    Public Property ShowContactInfomation As Boolean
        Get
            ' Backing flag for showing contact information; notifies only on change.
            Return m_ShowContactInfomation
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_ShowContactInfomation, Value) Then : RaisePropertyChanged("ShowContactInfomation") : End If
        End Set
    End Property
#End Region

#Region "Nationality Code"
    Public ReadOnly Property NationalityCodeDsc As String
        Get
            ' Looks up the description directly through Culture.GetNationalityDsc from the code,
            ' instead of going through the cached item as NationalityCode_DisplayName does; the
            ' designer gets a placeholder.
            If Bootstrapper.IsDesignMode = True Then Return "(NationalityCode Value)"
            Return Culture.GetNationalityDsc(NationalityCode)
        End Get

    End Property
#End Region

#Region "Dietary Needs"

    Public Property DietaryNeeds_Expanded As Boolean
        Get
            Return m_DietaryNeeds_Expanded
        End Get
        Set
            ' Toggling the section also announces DietaryNeeds_Visible and DietaryNeeds, so
            ' bindings re-read both the visibility and the value.
            If ChangePropertyValue(Of Boolean)(m_DietaryNeeds_Expanded, Value) Then : RaisePropertyChanged("DietaryNeeds_Expanded") : RaisePropertyChanged("DietaryNeeds_Visible") : RaisePropertyChanged("DietaryNeeds") : End If
        End Set
    End Property

#End Region

#Region "MedicalInformation"
    Public Property Medical_Expanded As Boolean
        Get
            Return m_Medical_Expanded
        End Get
        Set
            ' On a change the setter raises, for the notes, medical information, disability note,
            ' eight disability slots and four doctor fields, both the _Visible name and the value
            ' name. A medical field added later must be listed here to be refreshed when the
            ' section is expanded or collapsed.
            If ChangePropertyValue(Of Boolean)(m_Medical_Expanded, Value) Then
                RaisePropertyChanged("Medical_Expanded")
                RaisePropertyChanged("MedicalNotes_Visible")
                RaisePropertyChanged("MedicalInformationXML_Visible")
                RaisePropertyChanged("DisabilityNote_Visible")
                RaisePropertyChanged("Disability1_Visible")
                RaisePropertyChanged("Disability2_Visible")
                RaisePropertyChanged("Disability3_Visible")
                RaisePropertyChanged("Disability4_Visible")
                RaisePropertyChanged("Disability5_Visible")
                RaisePropertyChanged("Disability6_Visible")
                RaisePropertyChanged("Disability7_Visible")
                RaisePropertyChanged("Disability8_Visible")
                RaisePropertyChanged("DoctorsName_Visible")
                RaisePropertyChanged("DoctorsSurgery_Visible")
                RaisePropertyChanged("DoctorsAddress_Visible")
                RaisePropertyChanged("DoctorsTellNo_Visible")
                RaisePropertyChanged("MedicalInformationXML")
                RaisePropertyChanged("DisabilityNote")
                RaisePropertyChanged("MedicalNotes")
                RaisePropertyChanged("Disability1_DisabilityDsc")
                RaisePropertyChanged("Disability2_DisabilityDsc")
                RaisePropertyChanged("Disability3_DisabilityDsc")
                RaisePropertyChanged("Disability4_DisabilityDsc")
                RaisePropertyChanged("Disability5_DisabilityDsc")
                RaisePropertyChanged("Disability6_DisabilityDsc")
                RaisePropertyChanged("Disability7_DisabilityDsc")
                RaisePropertyChanged("Disability8_DisabilityDsc")
                RaisePropertyChanged("DoctorsName")
                RaisePropertyChanged("DoctorsSurgery")
                RaisePropertyChanged("DoctorsAddress")
                RaisePropertyChanged("DoctorsTellNo")
            End If
        End Set
    End Property

#End Region

#Region "Consent Detail "
    Public Property PupilConsentDetails_Expanded As Boolean
        Get
            Return m_PupilConsentDetails_Expanded
        End Get
        Set
            ' Re-announces all six consent slots: their date and given visibility, their labels,
            ' their formatted dates and their given values. Bindings therefore refresh the whole
            ' section when it opens or closes; a seventh slot would need entries here too.
            If ChangePropertyValue(Of Boolean)(m_PupilConsentDetails_Expanded, Value) Then
                RaisePropertyChanged("PupilConsentDetails_Expanded")
                RaisePropertyChanged("ConsentDate1_Visible")
                RaisePropertyChanged("ConsentDate2_Visible")
                RaisePropertyChanged("ConsentDate3_Visible")
                RaisePropertyChanged("ConsentDate4_Visible")
                RaisePropertyChanged("ConsentDate5_Visible")
                RaisePropertyChanged("ConsentDate6_Visible")
                RaisePropertyChanged("ConsentGiven1_Visible")
                RaisePropertyChanged("ConsentGiven2_Visible")
                RaisePropertyChanged("ConsentGiven3_Visible")
                RaisePropertyChanged("ConsentGiven4_Visible")
                RaisePropertyChanged("ConsentGiven5_Visible")
                RaisePropertyChanged("ConsentGiven6_Visible")
                RaisePropertyChanged("PupilConsent1Label")
                RaisePropertyChanged("PupilConsent2Label")
                RaisePropertyChanged("PupilConsent3Label")
                RaisePropertyChanged("PupilConsent4Label")
                RaisePropertyChanged("PupilConsent5Label")
                RaisePropertyChanged("PupilConsent6Label")
                RaisePropertyChanged("ConsentDate1_Formatted")
                RaisePropertyChanged("ConsentDate2_Formatted")
                RaisePropertyChanged("ConsentDate3_Formatted")
                RaisePropertyChanged("ConsentDate4_Formatted")
                RaisePropertyChanged("ConsentDate5_Formatted")
                RaisePropertyChanged("ConsentDate6_Formatted")

                RaisePropertyChanged("ConsentGiven1")
                RaisePropertyChanged("ConsentGiven2")
                RaisePropertyChanged("ConsentGiven3")
                RaisePropertyChanged("ConsentGiven4")
                RaisePropertyChanged("ConsentGiven5")
                RaisePropertyChanged("ConsentGiven6")
            End If
        End Set
    End Property
#End Region

#Region "Contact1 and Contact2"

    Public Property Contact1RelationshipTypeDsc As String
        Get
            Return m_Contact1RelationshipTypeDsc
        End Get
        Set
            ' The relationship descriptions are plain text held on this class and notify only on
            ' change.
            If ChangePropertyValue(Of String)(m_Contact1RelationshipTypeDsc, Value) Then : RaisePropertyChanged("Contact1RelationshipTypeDsc") : End If
        End Set
    End Property

    Public Property Contact2RelationshipTypeDsc As String
        Get
            Return m_Contact2RelationshipTypeDsc
        End Get
        Set
            If ChangePropertyValue(Of String)(m_Contact2RelationshipTypeDsc, Value) Then : RaisePropertyChanged("Contact2RelationshipTypeDsc") : End If
        End Set
    End Property

    Public Property Contact1ID_ContactViewModel As ContactViewModel
        Get
            Return m_Contact1ID_ContactViewModel
        End Get
        Set
            ' Holds the view model of the first linked contact; replacing it raises its name only
            ' when ChangePropertyValue reports a change.
            If ChangePropertyValue(Of ContactViewModel)(m_Contact1ID_ContactViewModel, Value) Then : RaisePropertyChanged("Contact1ID_ContactViewModel") : End If
        End Set
    End Property


    Public Property Contact2ID_ContactViewModel As ContactViewModel
        Get
            Return m_Contact2ID_ContactViewModel
        End Get
        Set
            If ChangePropertyValue(Of ContactViewModel)(m_Contact2ID_ContactViewModel, Value) Then : RaisePropertyChanged("Contact2ID_ContactViewModel") : End If
        End Set
    End Property

#End Region

#Region "Examrecord related"

    Public Property ExamRecordViewModelCollection As ExamRecordViewModelCollection
        Get
            Return m_ExamRecordViewModelCollection
        End Get
        Set(value As ExamRecordViewModelCollection)
            ' Same replace-and-notify pattern as the activity collections.
            If Me.ChangePropertyValue(Of ExamRecordViewModelCollection)(m_ExamRecordViewModelCollection, value) Then RaisePropertyChanged("ExamRecordViewModelCollection")
        End Set
    End Property
    Private Property ExamRecordLoaded As Boolean
        Get
            ' Private loaded flag for exam records; it is still raised by name when it flips.
            Return m_ExamRecordLoaded
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_ExamRecordLoaded, Value) Then : RaisePropertyChanged("ExamRecordLoaded") : End If
        End Set
    End Property

#End Region

#Region "PupilSchools"

    Public Property PupilSchools_Expanded As Boolean
        Get
            Return m_PupilSchools_Expanded
        End Get
        Set
            ' Only a real change of the expanded state raises a notification.
            If ChangePropertyValue(Of Boolean)(m_PupilSchools_Expanded, Value) Then
                RaisePropertyChanged("PupilPupilSchools_Expanded")
            End If
        End Set
    End Property

#End Region


    Public ReadOnly Property PupilHasDisability As Boolean
        Get
            ' True when at least one of the eight nullable disability slots holds a value. Or
            ' evaluates all eight, which has no side effects here.
            Return Disability1.HasValue Or Disability2.HasValue Or Disability3.HasValue Or Disability4.HasValue Or Disability5.HasValue Or Disability6.HasValue Or Disability7.HasValue Or Disability8.HasValue
        End Get
    End Property


    Public ReadOnly Property EthnicGroupDsc As String
        <DebuggerStepThrough()>
        Get
            ' The ethnic-group lookup list is taken from the parent view model, and the Is
            ' comparison of Type objects matches only the exact runtime type, so a subclass of one
            ' of these parents falls to the Else branch. ParentViewModel must be set, since
            ' calling GetType on Nothing throws NullReferenceException.
            If GetType(AuditionViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, AuditionViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            ElseIf GetType(EventViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, EventViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            ElseIf GetType(ExamSessionViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, ExamSessionViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            ElseIf GetType(GroupViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, GroupViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            ElseIf GetType(StudyViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, StudyViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            ElseIf GetType(DebtorViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, DebtorViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            ElseIf GetType(PupilViewModel) Is ParentViewModel.GetType Then
                Return CType(ParentViewModel, PupilViewModel).EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
            Else
                ' When the parent is none of the listed types, the class's own EthnicGroupLK is
                ' used if present. Otherwise the getter falls through and returns "".
                If EthnicGroupLK IsNot Nothing Then
                    Return EthnicGroupLK.Where(Function(x) x.ID = EthnicGroup).FirstOrDefault.EthnicGroupDsc
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Disabilities_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Disabilities_Label", "Disabilities")
        End Get
    End Property

    Public ReadOnly Property ContactF_label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactF_label", "Female")
        End Get
    End Property

    Public ReadOnly Property ContactM_label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactM_label", "Male")
        End Get
    End Property

    Public ReadOnly Property ContactRNS_label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactRNS_label", "Rather Not Say")
        End Get
    End Property

    Public ReadOnly Property ContactT_label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactT_label", "Transgender")
        End Get
    End Property

    Public ReadOnly Property Nationality_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Nationality_Label", "Nationality")
        End Get
    End Property

    Public ReadOnly Property BeenInCareN_Label() As String
        Get
            ' The No and Yes captions reuse the general "No_Label" and "Yes_Label" keys, while
            ' "Prefer not to say" has its own key.
            Return XperiosLanguage.GetLanguageString("No_Label", "No")
        End Get
    End Property

    Public ReadOnly Property BeenInCareP_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("BeenInCareP_Label", "Prefer not to say")
        End Get
    End Property

    Public ReadOnly Property BeenInCareY_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Yes_Label", "Yes")
        End Get
    End Property

    Public ReadOnly Property PupilConsent_Visible() As Boolean
        Get
            ' The consent section shows when any of the six configured consent switches is on;
            ' OrElse stops at the first True.
            Return (XperiosViewModel.CurrentConfiguration.PupilConsent1 OrElse XperiosViewModel.CurrentConfiguration.PupilConsent2 OrElse XperiosViewModel.CurrentConfiguration.PupilConsent3 OrElse XperiosViewModel.CurrentConfiguration.PupilConsent4 OrElse XperiosViewModel.CurrentConfiguration.PupilConsent5 OrElse XperiosViewModel.CurrentConfiguration.PupilConsent6)
        End Get
    End Property

    Public ReadOnly Property PupilConsent1Label() As String
        Get
            ' The consent captions come from backing fields, not from a language lookup. These
            ' getters raise nothing themselves, and PupilConsentDetails_Expanded re-announces them
            ' when the section toggles.
            Return _PupilConsent1Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent2Label() As String
        Get
            Return _PupilConsent2Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent3Label() As String
        Get
            Return _PupilConsent3Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent4Label() As String
        Get
            Return _PupilConsent4Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent5Label() As String
        Get
            Return _PupilConsent5Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent6Label() As String
        Get
            Return _PupilConsent6Label
        End Get
    End Property

    Public ReadOnly Property PersonalDetails_Heading_Label() As String
        Get
            ' The heading and sub-heading captions likewise return backing fields, with no lookup
            ' or notification in the getter.
            Return _PersonalDetails_Heading_Label
        End Get
    End Property

    Public ReadOnly Property PersonalDetails_SubHeading_Label() As String
        Get
            Return _PersonalDetails_SubHeading_Label
        End Get
    End Property

    Public ReadOnly Property ContactsArea_Heading_Label() As String
        Get
            Return _ContactsArea_Heading_Label
        End Get
    End Property

    Public ReadOnly Property ContactsArea_SubHeading_Label() As String
        Get
            Return _ContactsArea_SubHeading_Label
        End Get
    End Property

    Public ReadOnly Property MedicalDetails_Heading_Label() As String
        Get
            Return _MedicalDetails_Heading_Label
        End Get
    End Property

End Class
