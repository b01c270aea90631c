' Exposes a contact record to the UI as a partial view model: lookup-backed properties, visibility
' flags, localized labels and role flags over the underlying ContactModel. The business-type and
' country lookups cache the matched entry and re-scan their list only when the stored key changes.
' Their setters write the key back and mark the record modified. Many `_Visible` getters first ask
' `UserCodeCheckVisibility` for an override, and otherwise hide empty values in read view. Changes
' to IsPerson and ZendevioContactModel push PropertyChanged notifications for the dependent
' visibility and sign-in properties, so bindings refresh without a reload.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ContactModel)

    ''' <summary>
    ''' Resolves the nullable BusinessType key to its lookup entry, caching the match in
    ''' m_BusinessType_BusinessTypeLK so the list is scanned only when the cached ID differs from
    ''' the current key.
    ''' </summary>
    Public Property BusinessType_BusinessTypeLK As LKBusinessTypeViewModel
        Get
            If BusinessType.HasValue Then
                ' With no lookup list loaded there is nothing to match against, so the getter
                ' returns Nothing even when BusinessType has a value.
                If BusinessTypeLK Is Nothing Then Return Nothing
                If m_BusinessType_BusinessTypeLK Is Nothing OrElse m_BusinessType_BusinessTypeLK.ID <> BusinessType Then
                    ' The stale cache is cleared before scanning, so a key that matches no entry
                    ' yields Nothing rather than the previous entry.
                    m_BusinessType_BusinessTypeLK = Nothing
                    For Each LKmatch In BusinessTypeLK
                        If LKmatch.ID = BusinessType Then
                            m_BusinessType_BusinessTypeLK = LKmatch
                            Exit For
                        End If
                    Next
                End If
                Return m_BusinessType_BusinessTypeLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBusinessTypeViewModel)
            m_BusinessType_BusinessTypeLK = value
            ' The HasValue test is needed because comparing a null BusinessType gives a null
            ' Boolean. For example, with BusinessType Nothing and value.ID 5, the comparison is
            ' null, `Not HasValue` is True, and the OrElse gives True, so the key is written.
            If m_BusinessType_BusinessTypeLK IsNot Nothing AndAlso (BusinessType <> m_BusinessType_BusinessTypeLK.ID OrElse Not BusinessType.HasValue) Then
                BusinessType = m_BusinessType_BusinessTypeLK.ID
                ' Modified is set only when the key actually changes; assigning the entry that
                ' already matches leaves the record clean.
                Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property BusinessType_DisplayName As String
        Get
            ' The design surface gets a placeholder so bindings render without data.
            If isDesignMode Then Return "(DisplayName)"
            If BusinessType_BusinessTypeLK Is Nothing Then Return Nothing
            Return BusinessType_BusinessTypeLK.DisplayName
        End Get
    End Property

    <VSEditor("tblBusinessType", "BusinessTypeDsc", MaxLength:=30)>
    Public ReadOnly Property BusinessType_BusinessTypeDsc As String
        Get
            If isDesignMode Then Return "(BusinessTypeDsc Value)"
            If BusinessType_BusinessTypeLK Is Nothing Then Return Nothing
            Return BusinessType_BusinessTypeLK.BusinessTypeDsc
        End Get
    End Property

    ReadOnly Property BusinessType_BusinessTypeDsc_Label As String
        Get
            Dim DefaultLabel = ""

            ' `UserGetLabelDsc` may supply a per-user label through its ByRef argument; only when
            ' it returns False does the localized text string, defaulting to "Business Type",
            ' apply.
            If Not UserGetLabelDsc("BusinessType_BusinessTypeDsc", DefaultLabel) Then
                DefaultLabel = EnsembleViewModel.GetTextString("BusinessTypeDsc", "Business Type")
            End If
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property BusinessType_BusinessTypeDsc_Visible As Boolean
        Get
            ' An explicit Hidden or Visible from user code wins; any other result falls through to
            ' the default rule.
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.ReadView Then
                        ' In read view an empty description hides the field; a lookup that
                        ' resolves to Nothing also compares equal to "" here, so it hides too.
                        If BusinessType_BusinessTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblBusinessType", "Archive")>
    Public ReadOnly Property BusinessType_Archive As Boolean
        Get
            ' Design mode and an unresolved lookup both report not archived.
            If isDesignMode Then Return False
            If BusinessType_BusinessTypeLK Is Nothing Then Return False
            Return BusinessType_BusinessTypeLK.Archive
        End Get
    End Property

    ReadOnly Property BusinessType_Archive_Label As String
        Get
            Dim DefaultLabel = ""

            If Not UserGetLabelDsc("BusinessType_Archive", DefaultLabel) Then
                DefaultLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property BusinessType_Archive_Visible As Boolean
        Get
            ' The default case makes the field visible in every view mode unless user code says
            ' Hidden.
            Select Case UserCodeCheckVisibility("BusinessType_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.ReadView Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds a throwaway instance for designer binding, with an empty ContactModel and an
    ''' LKContactViewModel wrapping an empty LKContactModel, so nested bindings have non-null
    ''' targets.
    ''' </summary>
    Public Shared ReadOnly Property ContactViewModel_DesignMode As ContactViewModel
        Get
            Dim result As New ContactViewModel()
            result.ItemModel = New Tortenix.Models.ContactModel
            Dim model As New Tortenix.Models.LKContactModel
            Dim ViewModel As New LKContactViewModel
            ViewModel.LKContactModel = model
            result.LKViewModel = ViewModel
            Return result
        End Get
    End Property

    Property ContactDisplayMode As ContactDisplayModeEnum
        Get
            Return m_ContactDisplayMode
        End Get
        Set(value As ContactDisplayModeEnum)
            ' PropertyChanged is raised only on a real change, but the child-loading step below
            ' runs on every assignment of EditMode, even a repeated one.
            If ChangePropertyValue(m_ContactDisplayMode, value) Then
                RaisePropertyChanged()
            End If
            If value = ContactDisplayModeEnum.EditMode Then
                'Ensure All children are loaded
                If ContactAssociationViewModelCollection IsNot Nothing Then
                    ' Forces the association collection to load fully before editing, presumably
                    ' so edits see every row; a null collection is skipped.
                    ContactAssociationViewModelCollection.EnsureAllLoaded()
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ContactTypesDsc As String
        Get
            Dim result As String = ""
            ' The archived marker is appended with no separator directly after the User text,
            ' before any other role is combined in.
            If isUser Then
                result = result.CombineWithComma(Language.GetLanguageString("User", "User"))
                If UserViewModel.Archive Then result += "(Archived)"
            End If
            If isDebtor Then result = result.CombineWithComma(Language.GetLanguageString("Debtor", "Debtor"))
            If isSchool Then result = result.CombineWithComma(Language.GetLanguageString("School", "School"))
            If isCentre Then result = result.CombineWithComma(Language.GetLanguageString("Centre", "Centre"))
            If isTeacher Then result = result.CombineWithComma(Language.GetLanguageString("Teacher", "Teacher"))
            If isBooker Then result = result.CombineWithComma(Language.GetLanguageString("Booker", "Booker"))
            If isPupil Then result = result.CombineWithComma(Language.GetLanguageString("Pupil", "Pupil"))
            ' Roles are added in a fixed order (User, Debtor, School, Centre, Teacher, Booker,
            ' Pupil, Repairer) regardless of bit order. An empty string is returned when no role
            ' bit is set.
            If isRepairer Then result = result.CombineWithComma(Language.GetLanguageString("Repaier", "Repaier"))
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Joins the non-empty address parts with line breaks, skipping blanks so there are no empty
    ''' lines.
    ''' </summary>
    ReadOnly Property Address As String
        Get
            If isDesignMode Then Return "(Address Value)"
            If ItemModel IsNot Nothing Then
                Dim result As String = ""
                If ItemModel.AddressLine1 <> "" Then
                    result += ItemModel.AddressLine1
                End If
                If ItemModel.AddressLine2 <> "" Then
                    If result <> "" Then result += vbCrLf
                    result += ItemModel.AddressLine2
                End If
                If ItemModel.Town <> "" Then
                    If result <> "" Then result += vbCrLf
                    result += ItemModel.Town
                End If
                If ItemModel.County <> "" Then
                    If result <> "" Then result += vbCrLf
                    result += ItemModel.County
                End If
                If ItemModel.PostCode <> "" Then
                    ' The postcode shares the county's line, separated by a space, when a county
                    ' exists; otherwise it goes on its own line. For example, "1 High St", Town
                    ' "Leeds", County "" and PostCode "LS1" give three lines ending "LS1". With
                    ' County "Yorks" the last line becomes "Yorks LS1".
                    If result <> "" Then
                        If ItemModel.County = "" Then
                            result += vbCrLf
                        Else
                            result += " "
                        End If
                    End If
                    result += ItemModel.PostCode
                End If
                Return result
            Else
                ' Nothing, rather than "", signals that no model is loaded.
                Return Nothing
            End If
        End Get
    End Property
    ReadOnly Property Address_Label As String
        Get
            Dim DefaultLabel = ""

            If Not UserGetLabelDsc("Address", DefaultLabel) Then
                ' Unlike the business-type labels, this fallback uses the Language strings rather
                ' than EnsembleViewModel text.
                DefaultLabel = Language.GetLanguageString("Address_Label", "Address")
            End If
            Return DefaultLabel
        End Get
    End Property
    ReadOnly Property PupilDetail_Header As String
        Get
            Return Language.GetLanguageString("PupilDetail_Header", "Pupil Detail")
        End Get
    End Property
    ReadOnly Property DebtorDetail_Header As String
        Get
            Return Language.GetLanguageString("DebtorDetail_Header", "Debtor Detail")
        End Get
    End Property

    ReadOnly Property Outstanding_Label As String
        Get
            Return Language.GetLanguageString("Outstanding_Label", "Outstanding")
        End Get
    End Property
    ReadOnly Property Scheduled_Label As String
        Get
            Return Language.GetLanguageString("Scheduled_Label", "Scheduled")
        End Get
    End Property
    ReadOnly Property LastPayment_Label As String
        Get
            Return Language.GetLanguageString("LastPayment_Label", "Last Payment Status")
        End Get
    End Property
    ReadOnly Property InvoiceDate_Label As String
        Get
            Return Language.GetLanguageString("InvoiceDate_Label", "Last Invoice Date")
        End Get
    End Property
    ReadOnly Property PaymentDate_Label As String
        Get
            Return Language.GetLanguageString("PaymentDate_Label", "Last Payment Date")
        End Get
    End Property
    ReadOnly Property CurrentRoles_Label As String
        Get
            Return Language.GetLanguageString("CurrentRoles_Label", "Current Roles")
        End Get
    End Property
    ReadOnly Property TypeofContact_Label As String
        Get
            Return Language.GetLanguageString("TypeofContact_Label", "Type of Contact")
        End Get
    End Property
    ReadOnly Property PersonButton_Label As String
        Get
            Return Language.GetLanguageString("PersonButton_Label", "Person")
        End Get
    End Property

    ReadOnly Property OrganisationorVenue_label As String
        Get
            Return Language.GetLanguageString("OrganisationorVenue_label", "Organisation or Venue")
        End Get
    End Property

    ReadOnly Property GeneralDetail_Label As String
        Get
            Return Language.GetLanguageString("GeneralDetail_Label", "General Detail")
        End Get
    End Property
    ReadOnly Property ConsentDetails_Label As String
        Get
            Return Language.GetLanguageString("ConsentDetails_Label", "Consent Details")
        End Get
    End Property
    ReadOnly Property ContactAssociations_Label As String
        Get
            ' Returned as a fixed string, so this label is not localized like its neighbours.
            Return "Associations"
        End Get
    End Property

    ReadOnly Property DebtorDetail_Label As String
        Get
            Return Language.GetLanguageString("DebtorDetail_Label", "Debtor Detail")
        End Get
    End Property
    ReadOnly Property Relationship_Label As String
        Get
            Return Language.GetLanguageString("Relationship_Label", "Relationship : ")
        End Get
    End Property

    ReadOnly Property Contact_Header As String
        Get
            Return Language.GetLanguageString("Contact_Header", "Contact")
        End Get
    End Property
    ReadOnly Property Address_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Address")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.ReadView Then
                        ' Read view hides the address only when every part is blank, since Address
                        ' returns "" in that case.
                        If Address = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public Property IsPerson As Boolean
        Get
            Return m_IsPersion
        End Get
        Set(value As Boolean)
            ' Everything below runs only on an actual change, so setting the same value raises no
            ' notifications and leaves the models untouched.
            If ChangePropertyValue(m_IsPersion, value) Then
                RaisePropertyChanged(NameOf(IsPerson))
                ' Keeps the lookup model's Individual flag in step with this record; the inner
                ' LKContactModel is assumed present whenever the wrapper is.
                If LKContactViewModel IsNot Nothing Then LKContactViewModel.LKContactModel.Individual = value
                If ItemModel IsNot Nothing Then
                    'Setting IsPerson updates the value on the underlying model.
                    Individual = value
                    ' These visibility properties depend on whether the contact is a person, so
                    ' they are re-raised here; two are named by string because they are referenced
                    ' by literal name.
                    RaisePropertyChanged(NameOf(ContactName_Visible))
                    RaisePropertyChanged(NameOf(FirstName_Visible))
                    RaisePropertyChanged(NameOf(LastName_Visible))
                    RaisePropertyChanged(NameOf(MiddleName_Visible))
                    RaisePropertyChanged(NameOf(WebSiteURL_Visible))
                    RaisePropertyChanged(NameOf(BusinessType_Visible))
                    RaisePropertyChanged("NationalityCode_Visible")
                    RaisePropertyChanged("Persona_Visible")
                    RaisePropertyChanged(NameOf(Title_Visible))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The role view models below are plain auto-properties that raise no change notification, so
    ''' bindings see a new instance only if something else signals it.
    ''' </summary>
    Public Property ContactConsentViewModelCollection As ContactConsentViewModelCollection
    Public Property UserViewModel As UserViewModel
    Public Property BookerViewModel As BookerViewModel
    Public Property DebtorViewModel As DebtorViewModel
    Public Property PupilViewModel As PupilViewModel
    Public Property TeacherViewModel As TeacherViewModel
    Public Property RepairerViewModel As RepairerViewModel
    Public Property SchoolViewModel As SchoolViewModel
    Public Property CentreViewModel As CentreViewModel

    Public Property ZendevioAccessViewModel As ZendevioAccessViewModel
        Get
            Return m_ZendevioAccessViewModel
        End Get
        Set(value As ZendevioAccessViewModel)
            If ChangePropertyValue(m_ZendevioAccessViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same caching scheme as the business-type lookup, keyed on the two-letter country code; an
    ''' empty code returns Nothing without scanning.
    ''' </summary>
    Public Property CountryCode_CountryCodeLK As Culture.Country
        Get
            If CountryCode <> "" Then
                If AvailableCountryCodeLK Is Nothing Then Return Nothing
                If m_CountryCode_CountryCodeLK Is Nothing OrElse m_CountryCode_CountryCodeLK.Country2Code <> CountryCode Then
                    m_CountryCode_CountryCodeLK = Nothing
                    For Each LKmatch In AvailableCountryCodeLK
                        If LKmatch.Country2Code = CountryCode Then
                            m_CountryCode_CountryCodeLK = LKmatch
                            Exit For
                        End If
                    Next
                End If
                Return m_CountryCode_CountryCodeLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As Culture.Country)
            m_CountryCode_CountryCodeLK = value
            ' `Or` evaluates both sides, and VB string comparison treats Nothing as "", so a null
            ' CountryCode does not throw here.
            If m_CountryCode_CountryCodeLK IsNot Nothing AndAlso (CountryCode Is Nothing Or CountryCode <> m_CountryCode_CountryCodeLK.Country2Code) Then
                CountryCode = m_CountryCode_CountryCodeLK.Country2Code
                Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableCountryCodeLK As List(Of Culture.Country)
        Get
            ' Every contact shares the same list from Culture rather than a per-record list.
            Return Culture.ZendevioCountryList
        End Get
    End Property
    Public ReadOnly Property CountryCode_DisplayName As String
        Get
            If isDesignMode Then Return "(DisplayName)"
            If CountryCode_CountryCodeLK Is Nothing Then Return Nothing
            Return CountryCode_CountryCodeLK.CountryName
        End Get
    End Property
    ''' <summary>
    ''' Checked means a country code is stored. Unchecking clears the code, and checking selects the
    ''' first available country.
    ''' </summary>
    Public Property CountryCode_IsChecked As Boolean
        Get
            Return CountryCode <> ""
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = CountryCode <> ""
            If Not value Then
                CountryCode = ""
            Else
                ' Requires AvailableCountryCodeLK to have at least one entry; going through the
                ' lookup setter writes the code and sets Modified.
                CountryCode_CountryCodeLK = AvailableCountryCodeLK(0)
                RaisePropertyChanged(NameOf(CountryCode_CountryCodeLK))
            End If
            RaisePropertyChanged()
            RaisePropertyChanged(NameOf(CountryCode_Visible))
            ' Reports the change with the pre-change checked state as OldValue and asks the base
            ' to set the modified flag.
            PropertyModified(NameOf(CountryCode_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property isUser As Boolean
        Get
            ' ContactCategory is a bit set, and each role getter tests one bit: User 1, Debtor 2,
            ' School 8, Centre 16, Teacher 32, Booker 64, Pupil 512, Repairer 16384. A value of 67
            ' (1+2+64) makes isUser, isDebtor and isBooker true.
            Return (ContactCategory And 1) <> 0
        End Get
    End Property
    Public ReadOnly Property isBooker As Boolean
        Get
            Return (ContactCategory And 64) <> 0
        End Get
    End Property
    Public ReadOnly Property isDebtor As Boolean
        Get
            Return (ContactCategory And 2) <> 0
        End Get
    End Property
    Public ReadOnly Property isPupil As Boolean
        Get
            Return (ContactCategory And 512) <> 0
        End Get
    End Property
    Public ReadOnly Property isTeacher As Boolean
        Get
            Return (ContactCategory And 32) <> 0
        End Get
    End Property
    Public ReadOnly Property isRepairer As Boolean
        Get
            Return (ContactCategory And 16384) <> 0
        End Get
    End Property
    Public ReadOnly Property isSchool As Boolean
        Get
            Return (ContactCategory And 8) <> 0
        End Get
    End Property
    Public ReadOnly Property isCentre As Boolean
        Get
            ' Centre tests the same bit value, 16, that is listed for it above.
            Return (ContactCategory And 16) <> 0
        End Get
    End Property

    Public ReadOnly Property ConsentDetails_Visible As Boolean
        Get
            ' Visible only when the filtered consent list has at least one row; a null collection
            ' counts as none.
            If ContactConsentViewModelCollection IsNot Nothing AndAlso ContactConsentViewModelCollection.vmFilteredList.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property Activity_SelectByContactIDViewModelCollection As Activity_SelectByContactIDViewModelCollection
        Get
            Return m_Activity_SelectByContactIDViewModelCollection
        End Get
        Set(value As Activity_SelectByContactIDViewModelCollection)
            If ChangePropertyValue(m_Activity_SelectByContactIDViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ReadOnly Property Name_Label As String
        Get
            Return Language.GetLanguageString("Name_Label", "Name")
        End Get
    End Property
    ReadOnly Property Role_ColLabel As String
        Get
            Return Language.GetLanguageString("Role_ColLabel", "Role")
        End Get
    End Property
    ReadOnly Property Question_ColLabel As String
        Get
            Return Language.GetLanguageString("Question_ColLabel", "Question")
        End Get
    End Property
    ReadOnly Property Date_ColLabel As String
        Get
            Return Language.GetLanguageString("Date_ColLabel", "Date")
        End Get
    End Property
    ReadOnly Property Consent_ColLabel As String
        Get
            Return Language.GetLanguageString("Consent_ColLabel", "Consent Given")
        End Get
    End Property
    ReadOnly Property Contact_ColToolTip As String
        Get
            Return Language.GetLanguageString("Contact_ColToolTip", "The type of Contact role the question applies to")
        End Get
    End Property

    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            If ChangePropertyValue(m_LKContactViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets a new record. Clearing ZendevioContactModel raises the sign-in and tab notifications,
    ''' and IsPerson is set after Individual so its setter sees the model state it updates.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        ContactConsentViewModelCollection = Nothing
        ZendevioContactModel = Nothing
        Individual = True
        ' IsPerson's setter acts only if its backing flag changes, so on an instance already
        ' marked as a person this line raises nothing.
        IsPerson = True
        Return True
    End Function
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base implementation runs first, so the base's modification tracking applies before
        ' any per-property handling here.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "TabVisible"

        End Select
    End Sub
    Public Overrides Function GetAddInfoMessage() As String
        Return Language.GetLanguageString("AddInfoMessage", "To add a new record click on the Add Record Icon.  Start typing search information such as email, phone number or name to find an existing Contact or click on the filter button to select specific types of contect.")
    End Function

    Public Property ContactAssociationViewModelCollection As ContactAssociationViewModelCollection
    Public Property ContactAssociationViewModel As ContactAssociationViewModel
        Get
            Return m_ContactAssociationViewModel
        End Get
        Set(value As ContactAssociationViewModel)
            If ChangePropertyValue(m_ContactAssociationViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Replacing the Zendevio model re-raises the sign-in text, its visibility and TabVisible,
    ''' because all three derive from it.
    ''' </summary>
    Public Property ZendevioContactModel As ZendevioContactModel
        Get
            Return m_ZendevioContactModel
        End Get
        Set(value As ZendevioContactModel)
            If ChangePropertyValue(m_ZendevioContactModel, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(ZendevioSignIn))
                RaisePropertyChanged(NameOf(ZendevioSignIn_Visible))
                RaisePropertyChanged("TabVisible")

            End If
        End Set
    End Property
    Public Property ZendevioSignIn As String
        Get
            ' A missing Zendevio model reads as an empty sign-in rather than Nothing.
            If ZendevioContactModel Is Nothing Then Return ""
            Return ZendevioContactModel.EmailSignIn
        End Get
        Set(value As String)
            ' The setter requires ZendevioContactModel to be set, whereas the getter returns
            ' "" when it is Nothing.
            If ChangePropertyValue(ZendevioContactModel.EmailSignIn, value) Then
                ' Visibility is re-raised alongside the value, so bindings refresh both together.
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(ZendevioSignIn_Visible))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Visibility depends on ZendevioContactID having a value, not on ZendevioContactModel
    ''' being present.
    ''' </summary>
    ReadOnly Property ZendevioSignIn_Visible As Boolean
        Get
            Return ZendevioContactID.HasValue
        End Get
    End Property
    ReadOnly Property ZendevioSignIn_Label As String
        Get
            ' Localized caption for the sign-in field, defaulting to "Zendevio Sign In".
            Return Language.GetLanguageString("ZendevioSignIn_Label", "Zendevio Sign In")
        End Get
    End Property

End Class
