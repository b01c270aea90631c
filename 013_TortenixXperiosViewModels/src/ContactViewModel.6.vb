' Supplies the display-side properties of a contact view model. It returns localized captions from
' XperiosLanguage, a composed multi-line address, and a joined list of the contact's active roles.
' Each role flag is read from one bit of ContactCategory, and those flags drive both the role
' description and several visibility rules. When an LK contact view model is attached, it
' suppresses archived roles and receives the person/organisation switch. Country selection keeps
' CountryCode and a cached Country object in step, expanding a section starts a background load of
' that section's data, and the per-role child view models are held in properties, most of which
' notify bindings on change.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Builds the role description from the Is* flags in a fixed order: User, Debtor, School,
    ''' Centre, Teacher, Booker, Pupil, Repairer, Customer, then Xperios. Each localized role name
    ''' is appended through CombineWithComma. With an LK contact view model attached, a role whose
    ''' matching *Archive flag is True is left out. Without one, every flagged role is listed.
    ''' Returns an empty string when no role bit is set.
    ''' </summary>
    Public ReadOnly Property ContactTypesDsc As String
        Get

            ' Starts empty so the first role appended has nothing before it to separate from.
            Dim resultDsc As String = ""


            If Me.IsUser Then
                ' The Nothing test comes first, and OrElse short-circuits, so UserArchive is never
                ' read from a missing view model; the same guard shape repeats for each role
                ' below.
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.UserArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("User", "User"))
                End If
            End If
            If Me.IsDebtor Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.DebtorArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Debtor", "Debtor"))
                End If
            End If
            If Me.IsSchool Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.SchoolArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("School", "School"))
                End If
            End If
            If Me.IsCentre Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.CentreArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Centre", "Centre"))
                End If
            End If
            If Me.IsTeacher Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.TeacherArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Teacher", "Teacher"))
                End If
            End If
            If Me.IsBooker Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.BookerArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Booker", "Booker"))
                End If
            End If
            If Me.IsPupil Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.PupilArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Pupil", "Pupil"))
                End If
            End If
            If Me.IsRepairer Then
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.RepairerArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Repairer", "Repairer"))
                End If
            End If
            If Me.IsXperiosCustomer Then
                ' The customer role is detected through IsXperiosCustomer, but its archive check
                ' reads CustomerArchive.
                If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.CustomerArchive = False Then
                    resultDsc = resultDsc.CombineWithComma(XperiosLanguage.GetLanguageString("Customer", "Customer"))
                End If
            End If
            ' The Xperios entry has no archive check and does not go through the language lookup,
            ' so this literal text appears whenever the XperiosUser bit is set.
            If Me.IsXperiosUser Then
                resultDsc = resultDsc.CombineWithComma("Xperios")
            End If

            Return resultDsc
        End Get
    End Property

    ''' <summary>
    ''' Joins the non-empty address parts with CR/LF breaks and skips blank parts, so no empty lines
    ''' appear. The postcode joins the county on one line after a space, or takes its own line when
    ''' there is no county. For example, AddressLine1 "1 High St", Town "Leeds", County "" and
    ''' PostCode "LS1" give three lines ending "LS1". With County "Yorks" instead, the last line
    ''' becomes "Yorks LS1".
    ''' </summary>
    Public ReadOnly Property Address As String
        Get
            ' Design-time placeholder so the designer can show sample text without loaded contact
            ' data.
            If Bootstrapper.IsDesignMode Then Return "(Address Value)"

            Dim resultAddress As String = ""

            If (AddressLine1 <> "") Then
                resultAddress += AddressLine1
            End If

            If (AddressLine2 <> "") Then
                ' A break is added only when something already precedes this part, so a missing
                ' first line never leaves a leading break.
                If (resultAddress <> "") Then resultAddress += vbCrLf
                resultAddress += AddressLine2
            End If

            If (Town <> "") Then
                If (resultAddress <> "") Then resultAddress += vbCrLf
                resultAddress += Town
            End If

            If (County <> "") Then
                If (resultAddress <> "") Then resultAddress += vbCrLf
                resultAddress += Me.County
            End If

            If (Me.PostCode <> "") Then
                ' With no other parts present, the postcode stands alone with no separator.
                If (resultAddress = "") Then
                    resultAddress = PostCode
                Else
                    ' A non-empty county was the last part appended, so the postcode follows it
                    ' after a space. Otherwise the postcode starts a new line after the town or
                    ' address lines.
                    If (County = "") Then
                        resultAddress += vbCrLf
                    Else
                        resultAddress += " "
                    End If
                    resultAddress += PostCode
                End If
            End If

            Return resultAddress

        End Get
    End Property

    ''' <summary>
    ''' This caption and the ones below pass a language key together with English default text to
    ''' XperiosLanguage.GetLanguageString.
    ''' </summary>
    Public ReadOnly Property Details_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Details_Header", "Detail")
        End Get
    End Property

    Public ReadOnly Property Journal_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Journal_Header", "Journal")
        End Get
    End Property

    Public ReadOnly Property Notes_Header As String
        Get
            ' Notes and Links use keys without the _Header suffix, so translations must be stored
            ' under those shorter keys.
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property Links_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Links", "Links")
        End Get
    End Property

    Public ReadOnly Property Address_Label As String
        Get
            Dim address_Dsc As String = ""
            ' A user-defined label for "Address" from UserGetLabelDsc takes precedence. The
            ' language string is used only when that call returns False.
            If Not Me.UserGetLabelDsc("Address", address_Dsc) Then
                address_Dsc = XperiosLanguage.GetLanguageString("Address_Label", "Address")
            End If
            Return address_Dsc
        End Get
    End Property

    Public ReadOnly Property PupilDetail_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetail_Header", "Pupil Detail")
        End Get
    End Property

    Public ReadOnly Property DebtorDetail_Header As String
        Get
            ' Reads the "DebtorDetail_Label" key, the same one DebtorDetail_Label uses, so both
            ' captions always show the same text.
            Return XperiosLanguage.GetLanguageString("DebtorDetail_Label", "Debtor Detail")
        End Get
    End Property

    Public ReadOnly Property CustomerDetail_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("CustomerDetail_Header", "Customer Detail")
        End Get
    End Property

    Public ReadOnly Property SchoolDetail_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolDetail_Header", "School Detail")
        End Get
    End Property

    Public ReadOnly Property CentreDetail_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("CentreDetail_Header", "Centre Detail")
        End Get
    End Property

    Public ReadOnly Property Outstanding_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Outstanding_Label", "Outstanding")
        End Get
    End Property

    Public ReadOnly Property Scheduled_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Scheduled_Label", "Scheduled")
        End Get
    End Property


    Public ReadOnly Property LastPayment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastPayment_Label", "Last Payment Status")
        End Get
    End Property

    Public ReadOnly Property InvoiceDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceDate_Label", "Last Invoice Date")
        End Get
    End Property

    Public ReadOnly Property PaymentDate_Label As String
        Get
            ' The key "PaymentDue_Label" differs from the property name, so the translation must
            ' be entered under that key.
            Return XperiosLanguage.GetLanguageString("PaymentDue_Label", "Last Payment Date")
        End Get
    End Property

    Public ReadOnly Property CurrentRoles_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CurrentRoles_Label", "Current Roles")
        End Get
    End Property

    Public ReadOnly Property TypeofContact_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TypeofContact_Label", "Type of Contact")
        End Get
    End Property

    Public ReadOnly Property PersonButton_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PersonButton_Label", "Person")
        End Get
    End Property

    Public ReadOnly Property OrganisationorVenue_label As String
        Get
            Return XperiosLanguage.GetLanguageString("OrganisationorVenue_label", "Organisation or Venue")
        End Get
    End Property

    Public ReadOnly Property GeneralDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GeneralDetail_Label", "General Detail")
        End Get
    End Property

    Public ReadOnly Property ConsentDetails_Label As String
        Get
            ' The key is "MarketingConsent_Label" rather than one matching the property name.
            Return XperiosLanguage.GetLanguageString("MarketingConsent_Label", "Marketing Consent")
        End Get
    End Property

    Public ReadOnly Property RelatedPupils_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RelatedPupils_Label", "Related Pupils")
        End Get
    End Property

    Public ReadOnly Property ContactAssociations_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactAssociations_Label", "Associations")
        End Get
    End Property

    Public ReadOnly Property DebtorDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DebtorDetail_Label", "Debtor Detail")
        End Get
    End Property

    Public ReadOnly Property Relationship_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Relationship_Label", "Relationship")
        End Get
    End Property

    Public ReadOnly Property Contact_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Contact_Header", "Contact")
        End Get
    End Property

    Public ReadOnly Property Address_Visible As Boolean
        Get
            ' A user-level setting wins outright when it says Hide or Show. Notspecified falls
            ' back to a default: the address is shown in every view mode except Form, where it
            ' appears only if the composed Address is non-empty. Any other enum value falls
            ' through to the final False.
            Select Case UserCodeCheckVisibility("Address")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return Me.ViewMode <> ViewModeEnum.Form OrElse Me.Address <> ""
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Switching between person and organisation mirrors the value into the LK contact's model and,
    ''' when an item model is loaded, into Individual. It then raises change notifications for every
    ''' field whose visibility depends on that choice, so the form can re-lay itself out. Nothing
    ''' happens when the value is unchanged, because ChangePropertyValue then returns False.
    ''' </summary>
    Public Property IsPerson() As Boolean
        Get
            Return m_IsPersion
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_IsPersion, value) Then
                Me.RaisePropertyChanged("IsPersion")

                If Me.LKContactViewModel IsNot Nothing Then
                    Me.LKContactViewModel.LKContactModel.Individual = value
                End If

                If Me.ItemModel IsNot Nothing Then
                    Me.Individual = value
                    Me.RaisePropertyChanged("ContactName_Visible")
                    Me.RaisePropertyChanged("FirstName_Visible")
                    Me.RaisePropertyChanged("LastName_Visible")
                    Me.RaisePropertyChanged("MiddleName_Visible")
                    Me.RaisePropertyChanged("WebSiteURL_Visible")
                    Me.RaisePropertyChanged("BusinessType_Visible")
                    Me.RaisePropertyChanged("NationalityCode_Visible")
                    Me.RaisePropertyChanged("Persona_Visible")
                    Me.RaisePropertyChanged("Title_Visible")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The child view model setters for each role share this pattern: ChangePropertyValue stores
    ''' the value and reports whether it differed, and PropertyChanged is raised only in that case.
    ''' Re-assigning the same instance is therefore silent.
    ''' </summary>
    Public Property UserViewModel() As UserViewModel
        Get
            Return m_UserViewModel
        End Get
        Set(ByVal value As UserViewModel)

            If Me.ChangePropertyValue(m_UserViewModel, value) Then
                Me.RaisePropertyChanged("UserViewModel")
            End If
        End Set
    End Property

    Public Property BookerViewModel() As BookerViewModel
        Get
            Return m_BookerViewModel
        End Get
        Set(ByVal value As BookerViewModel)

            If Me.ChangePropertyValue(m_BookerViewModel, value) Then
                Me.RaisePropertyChanged("BookerViewModel")
            End If
        End Set
    End Property

    Public Property DebtorViewModel() As DebtorViewModel
        Get
            Return m_DebtorViewModel
        End Get
        Set(ByVal value As DebtorViewModel)

            If Me.ChangePropertyValue(m_DebtorViewModel, value) Then
                Me.RaisePropertyChanged("DebtorViewModel")
            End If
        End Set
    End Property

    Public Property PupilViewModel() As PupilViewModel
        Get
            Return m_PupilViewModel
        End Get
        Set(ByVal value As PupilViewModel)

            If Me.ChangePropertyValue(m_PupilViewModel, value) Then
                Me.RaisePropertyChanged("PupilViewModel")
            End If
        End Set
    End Property

    Public Property TeacherViewModel() As TeacherViewModel
        Get
            Return m_TeacherViewModel
        End Get
        Set(ByVal value As TeacherViewModel)

            If Me.ChangePropertyValue(m_TeacherViewModel, value) Then
                Me.RaisePropertyChanged("TeacherViewModel")
            End If
        End Set
    End Property

    Public Property RepairerViewModel() As RepairerViewModel
        Get
            Return m_RepairerViewModel
        End Get
        Set(ByVal value As RepairerViewModel)

            If Me.ChangePropertyValue(m_RepairerViewModel, value) Then
                Me.RaisePropertyChanged("RepairerViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain store with no ChangePropertyValue or PropertyChanged, so bound views see a new
    ''' CustomerViewModel only if something else raises the notification.
    ''' </summary>
    Public Property CustomerViewModel() As CustomerViewModel
        Get
            Return Me._CustomerViewModel
        End Get
        Set(value As CustomerViewModel)
            Me._CustomerViewModel = value
        End Set
    End Property

    Public Property SchoolViewModel() As SchoolViewModel
        Get
            Return m_SchoolViewModel
        End Get
        Set(ByVal value As SchoolViewModel)

            If Me.ChangePropertyValue(m_SchoolViewModel, value) Then
                Me.RaisePropertyChanged("SchoolViewModel")
            End If
        End Set
    End Property

    Public Property CentreViewModel() As CentreViewModel
        Get
            Return m_CentreViewModel
        End Get
        Set(ByVal value As CentreViewModel)

            If Me.ChangePropertyValue(m_CentreViewModel, value) Then
                Me.RaisePropertyChanged("CentreViewModel")
            End If
        End Set
    End Property

    Public Property ZendevioAccessViewModel() As ZendevioAccessViewModel
        Get
            Return m_ZendevioAccessViewModel
        End Get
        Set(ByVal value As ZendevioAccessViewModel)

            If Me.ChangePropertyValue(m_ZendevioAccessViewModel, value) Then
                Me.RaisePropertyChanged("ZendevioAccessViewModel")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Maps the stored CountryCode to its Country object from AvailableCountryCodeLK. The match is
    ''' cached in m_CountryCode_CountryCodeLK, and the list is scanned only when the cache is empty
    ''' or its Country2Code no longer equals CountryCode, so repeated binding reads don't loop over
    ''' the list. Returns Nothing when CountryCode is empty or the list is Nothing.
    ''' </summary>
    Public Property CountryCode_CountryCodeLK As Culture.Country
        Get
            If Me.CountryCode = "" Then Return Nothing

            If Me.AvailableCountryCodeLK Is Nothing Then
                Return Nothing
            Else
                If Me.m_CountryCode_CountryCodeLK Is Nothing OrElse Me.m_CountryCode_CountryCodeLK.Country2Code <> Me.CountryCode Then
                    For Each item In Me.AvailableCountryCodeLK
                        If item.Country2Code = Me.CountryCode Then
                            Me.m_CountryCode_CountryCodeLK = item
                            Exit For
                        End If
                    Next
                End If
                Return Me.m_CountryCode_CountryCodeLK
            End If
        End Get
        Set(ByVal value As Culture.Country)

            ' Assigning Nothing only clears the cache; CountryCode keeps its value, and the getter
            ' looks the country up again on the next read.
            Me.m_CountryCode_CountryCodeLK = value

            If Me.m_CountryCode_CountryCodeLK IsNot Nothing Then
                ' CountryCode is written and Modified set only when the code actually changes, so
                ' picking the already-current country doesn't mark the contact as changed. Or
                ' evaluates both sides, and VB string comparison treats Nothing as empty, so the
                ' second test does not throw.
                If Me.CountryCode Is Nothing Or Me.CountryCode <> Me.m_CountryCode_CountryCodeLK.Country2Code Then
                    Me.CountryCode = Me.m_CountryCode_CountryCodeLK.Country2Code
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableCountryCodeLK As List(Of Culture.Country)
        Get
            ' Reads the shared Culture.ZendevioCountryList on every access rather than holding a
            ' list per contact.
            Return Culture.ZendevioCountryList
        End Get
    End Property

    Public ReadOnly Property CountryCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Gives the design placeholder in the designer, otherwise the country name from the
            ' lookup, or Nothing when no country resolves.
            Return If(Me.CountryCode_CountryCodeLK Is Nothing, Nothing, Me.CountryCode_CountryCodeLK.CountryName)
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a country is set: checked means CountryCode is non-empty.
    ''' Unchecking clears the code. Checking selects the first entry of AvailableCountryCodeLK
    ''' through the CountryCode_CountryCodeLK setter, which writes CountryCode and sets Modified
    ''' when the code differs. The list must hold at least one country, because index 0 is read
    ''' without a check.
    ''' </summary>
    Public Property CountryCode_IsChecked() As Boolean
        Get
            Return Me.CountryCode <> ""
        End Get
        Set(ByVal value As Boolean)
            ' Captures the checked state before the change, to be passed to PropertyModified as
            ' the earlier value.
            Dim modedChanged As Boolean = Me.CountryCode <> ""

            If value = False Then
                Me.CountryCode = ""
            Else
                Me.CountryCode_CountryCodeLK = Me.AvailableCountryCodeLK(0)
                ' Raised here because the CountryCode_CountryCodeLK setter raises no notification
                ' of its own.
                Me.RaisePropertyChanged("CountryCode_CountryCodeLK")
            End If

            Me.RaisePropertyChanged("CountryCode_IsChecked")
            Me.RaisePropertyChanged("CountryCode_Visible")

            ' Reports the checkbox change with the earlier checked state and True.
            Me.PropertyModified(Of Boolean)("CountryCode_IsChecked", modedChanged, True)
        End Set
    End Property


    Public ReadOnly Property IsUser() As Boolean
        Get
            ' Each Is* property tests one bit of ContactCategory with And. A non-zero result
            ' converts to True, so one contact can hold several roles at once, for example both
            ' User and Debtor.
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.User)
        End Get
    End Property

    Public ReadOnly Property IsBooker() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.Booker)
        End Get
    End Property

    Public ReadOnly Property IsDebtor() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.Debtor)
        End Get
    End Property

    Public ReadOnly Property IsPupil() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.Pupil)
        End Get
    End Property

    Public ReadOnly Property IsTeacher() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.Teacher)
        End Get
    End Property

    Public ReadOnly Property IsRepairer() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.Repairer)
        End Get
    End Property

    Public ReadOnly Property IsXperiosCustomer() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.XperiosCustomer)
        End Get
    End Property

    Public ReadOnly Property IsXperiosUser() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.XperiosUser)
        End Get
    End Property

    Public ReadOnly Property IsSchool() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.School)
        End Get
    End Property

    Public ReadOnly Property IsCentre() As Boolean
        Get
            Return (Me.ContactCategory And XperiosEnums.ContactCategoryEnum.Centre)
        End Get
    End Property


    ''' <summary>
    ''' Holds only the expanded state of the consent section; unlike the sections below, expanding
    ''' it starts no load.
    ''' </summary>
    Public Property ConsentDetails_Expanded() As Boolean
        Get
            Return m_ConsentDetails_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_ConsentDetails_Expanded, value) Then
                Me.RaisePropertyChanged("ConsentDetails_Expanded")
            End If
        End Set
    End Property

    Public Property ContactAssociations_Expanded() As Boolean
        Get
            Return m_ContactAssociations_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_ContactAssociations_Expanded, value) Then
                Me.RaisePropertyChanged("ContactAssociations_Expanded")
            End If

            ' The load starts on every assignment of True, even when the section was already
            ' expanded, because this test sits outside the ChangePropertyValue check. Task.Run
            ' returns at once and the task isn't awaited, so the setter does not block and the
            ' association data arrives later on a thread-pool thread.
            If value Then
                System.Threading.Tasks.Task.Run(
                    Async Function()
                        Await LoadContactAssociationLookupsAsync()
                    End Function)

            End If
        End Set
    End Property

    Public Property Debtor_Expanded() As Boolean
        Get
            Return m_Debtor_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_Debtor_Expanded, value) Then
                Me.RaisePropertyChanged("Debtor_Expanded")
            End If

            ' Same pattern as the associations section: each assignment of True starts
            ' LoadDebtorAsync on a thread-pool task without waiting for it.
            If value Then

                System.Threading.Tasks.Task.Run(
                    Async Function()
                        Await LoadDebtorAsync()
                    End Function)

            End If
        End Set
    End Property

    Public Property Pupil_Expanded() As Boolean
        Get
            Return m_Pupil_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_Pupil_Expanded, value) Then
                Me.RaisePropertyChanged("Pupil_Expanded")
            End If

            ' Each assignment of True starts LoadPupilAsync in the background; the setter returns
            ' before the load finishes.
            If value Then
                System.Threading.Tasks.Task.Run(
                    Async Function()

                        Await LoadPupilAsync()

                    End Function)
            End If
        End Set
    End Property

    Public Property School_Expanded() As Boolean
        Get
            Return m_School_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_School_Expanded, value) Then
                Me.RaisePropertyChanged("School_Expanded")
            End If

            ' Each assignment of True starts LoadSchoolAsync in the background without waiting for
            ' it.
            If value Then
                System.Threading.Tasks.Task.Run(
                    Async Function()
                        Await LoadSchoolAsync()
                    End Function)

            End If
        End Set
    End Property

    Public Property Centre_Expanded() As Boolean
        Get
            Return m_Centre_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_Centre_Expanded, value) Then
                Me.RaisePropertyChanged("Centre_Expanded")
            End If


            ' Each assignment of True starts LoadCentreAsync in the background without waiting for
            ' it.
            If value Then

                System.Threading.Tasks.Task.Run(
                    Async Function()
                        Await LoadCentreAsync()
                    End Function)

            End If
        End Set
    End Property

    Public ReadOnly Property RelatedPupils_Visible As Boolean
        Get
            ' Hidden whenever the School or Centre bit is set, even if the contact also carries
            ' other role bits such as Pupil.
            Return Not Me.IsSchool AndAlso Not Me.IsCentre
        End Get
    End Property


    Public Property RelatedPupils_Expanded() As Boolean
        Get
            Return m_RelatedPupils_Expanded
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(m_RelatedPupils_Expanded, value) Then
                Me.RaisePropertyChanged("RelatedPupils_Expanded")
            End If

            ' Each assignment of True starts LoadContactRelatedPupilLookupsAsync in the background
            ' without waiting for it.
            If value Then
                System.Threading.Tasks.Task.Run(
                    Async Function()
                        Await LoadContactRelatedPupilLookupsAsync()
                    End Function)

            End If
        End Set
    End Property

    Public ReadOnly Property ConsentDetails_Visible As Boolean
        Get
            ' Shown only when the nullable ConsentToMarketing holds a value, whether that value is
            ' True or False.
            Return Me.ConsentToMarketing.HasValue
        End Get
    End Property

    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property Role_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Role_ColLabel", "Role")
        End Get
    End Property

    Public ReadOnly Property Question_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Question_ColLabel", "Question")
        End Get
    End Property

    Public ReadOnly Property Date_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Date_Label", "Date")
        End Get
    End Property

    Public ReadOnly Property Consent_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ConsentGiven", "Consent Given")
        End Get
    End Property

    Public ReadOnly Property Contact_ColToolTip As String
        Get
            ' Tooltip text for the role column of the consent question grid.
            Return XperiosLanguage.GetLanguageString("Contact_ColToolTip", "The type of Contact role the question applies to")
        End Get
    End Property

    Public Property Contact_ActivityJournalViewModelCollection() As Contact_ActivityJournalViewModelCollection
        Get
            Return m_Contact_ActivityJournalViewModelCollection
        End Get
        Set(ByVal value As Contact_ActivityJournalViewModelCollection)

            If Me.ChangePropertyValue(m_Contact_ActivityJournalViewModelCollection, value) Then
                Me.RaisePropertyChanged("Contact_ActivityJournalViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property IsMessagingAvailable As Boolean
        Get
            ' Passes through the shared XperiosViewModel setting, so every contact reports the
            ' same value.
            Return XperiosViewModel.IsMessagingAvailable
        End Get
    End Property

    Public Property FilterOn() As Boolean
        Get

            ' The filter toggle is forwarded to PupilActivityViewModelCollection only while tab
            ' index 7, 2 or 3 is selected. On any other tab, or when the collection is Nothing,
            ' the getter returns Nothing, which as a Boolean is False.
            If Me.SelectedTabIndex = 7 OrElse Me.SelectedTabIndex = 2 OrElse Me.SelectedTabIndex = 3 Then
                If Me.PupilActivityViewModelCollection Is Nothing Then Return Nothing

                Return Me.PupilActivityViewModelCollection.FilterOn
            End If
            Return Nothing
        End Get
        Set(ByVal value As Boolean)

            ' Outside those tabs, or without a collection, the assignment is ignored.
            If Me.SelectedTabIndex = 7 OrElse Me.SelectedTabIndex = 2 OrElse Me.SelectedTabIndex = 3 Then
                If Me.PupilActivityViewModelCollection Is Nothing Then Exit Property


                If Me.ChangePropertyValue(Me.PupilActivityViewModelCollection.FilterOn, value) Then
                    Me.RaisePropertyChanged("FilterOn")
                    ' Refreshes the toolbar so its filter state reflects the new value.
                    ToolbarCoordinator.RefreshToolbarInline()
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ICalendarLink_Visible As Boolean
        Get
            ' Visible when ContactCategory shares at least one bit with the configured
            ' PublishCalendarContactCategory mask. For example, a contact with only the Pupil bit
            ' gets False when the mask contains only the Teacher bit.
            Return (Me.ContactCategory And XperiosViewModel.CurrentConfiguration.PublishCalendarContactCategory)
        End Get
    End Property

    Public ReadOnly Property ICalendarLink As String
        Get
            ' Builds the calendar file location from the current customer's CustomerNo and this
            ' contact's ContactID, ending in ".ics". Nothing here checks that the file exists.
            Return $"https://tortenixcustomer.blob.core.windows.net/{XperiosViewModel.CurrentCustomerModel.CustomerNo}/Calendar/{Me.ContactID}.ics"
        End Get
    End Property

    Public Property Contact_SelectRelatedPupilsViewModelCollection() As Contact_SelectRelatedPupilsViewModelCollection
        Get
            Return m_Contact_SelectRelatedPupilsViewModelCollection
        End Get
        Set(ByVal value As Contact_SelectRelatedPupilsViewModelCollection)

            If Me.ChangePropertyValue(m_Contact_SelectRelatedPupilsViewModelCollection, value) Then
                Me.RaisePropertyChanged("Contact_SelectRelatedPupilsViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Notifies bindings only when ChangePropertyValue reports a different collection.
    ''' </summary>
    Public Property LKContactViewModelCollection() As LKContactViewModelCollection
        Get
            Return Me.m_LKContactViewModelCollection
        End Get
        Set(ByVal value As LKContactViewModelCollection)

            If Me.ChangePropertyValue(Me.m_LKContactViewModelCollection, value) Then
                Me.RaisePropertyChanged("LKContactViewModelCollection")
            End If
        End Set
    End Property

    Public Property ContactAssociationViewModelCollection() As ContactAssociationViewModelCollection
        Get
            Return Me._ContactAssociationViewModelCollection
        End Get
        Set(value As ContactAssociationViewModelCollection)
            ' Like CustomerViewModel, this is a plain store that raises no PropertyChanged, so
            ' bound views are not told of a new collection here.
            Me._ContactAssociationViewModelCollection = value
        End Set
    End Property

End Class
