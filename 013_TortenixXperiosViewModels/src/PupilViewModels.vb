' Gives the pupil view model its lookup lists, its fixed section headings and consent labels, and
' a read-only view of the first linked contact's fields. Each lookup has a stored list and an
' Available list, which passes the stored list and a key string to FilterLookup. Each Contact1ID
' value is read from Contact1ID_ContactLK. It has a _Label property that tries a user label before
' falling back to XperiosLanguage, and a _Visible property that combines UserCodeCheckVisibility
' with ViewMode. The full constructor records the root, the parent and the composite flag, may
' build a ContactViewModel, and then calls InitialiseViewModel.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class PupilViewModel
    Implements IPupilActivityParentViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    'Lookup objects
    ''' <summary>
    ''' The setter only stores the reference and raises no change notification. Anything bound to
    ''' AvailableDisabilityLK will not re-read it just because the list was replaced. The same holds
    ''' for every LK setter below.
    ''' </summary>
    Public Property DisabilityLK As List(Of LKDisabilityViewModel)
        Get
            Return _DisabilityLK
        End Get
        Set(value As List(Of LKDisabilityViewModel))
            _DisabilityLK = value
        End Set
    End Property
    ''' <summary>
    ''' Computed again on every read, so each binding refresh calls FilterLookup once more. When no
    ''' list has been stored it returns Nothing rather than an empty list, so anything that
    ''' enumerates it must handle Nothing. The key string "Disability" is a plain literal, so the
    ''' compiler will not catch a misspelling.
    ''' </summary>
    Public ReadOnly Property AvailableDisabilityLK As List(Of LKDisabilityViewModel)
        Get
            If DisabilityLK IsNot Nothing Then
                Return FilterLookup(Of LKDisabilityViewModel)("Disability", DisabilityLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' Follows the same stored-list and Available-list pairing as DisabilityLK. Only the element
    ''' type and the key string given to FilterLookup differ.
    ''' </summary>
    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            Return _EthnicGroupLK
        End Get
        Set(value As List(Of LKEthnicGroupViewModel))
            _EthnicGroupLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If EthnicGroupLK IsNot Nothing Then
                ' The key "EthnicGroup" is the only thing that ties this list to its filter. If
                ' the property is renamed, this literal has to be changed separately.
                Return FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", EthnicGroupLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            Return _GenderLK
        End Get
        Set(value As List(Of LKGenderViewModel))
            _GenderLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing until GenderLK has been assigned. A view bound here before the lookup is
    ''' loaded gets no items, not an empty collection.
    ''' </summary>
    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            If GenderLK IsNot Nothing Then
                Return FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
        Get
            Return _RelationshipTypeLK
        End Get
        Set(value As List(Of LKRelationshipTypeViewModel))
            _RelationshipTypeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableRelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
        Get
            If RelationshipTypeLK IsNot Nothing Then
                ' Passes the whole RelationshipTypeLK list and the key "RelationshipType".
                ' Whatever FilterLookup returns is handed straight to the caller.
                Return FilterLookup(Of LKRelationshipTypeViewModel)("RelationshipType", RelationshipTypeLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            Return _ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            _ExamBoardLK = value
        End Set
    End Property
    ''' <summary>
    ''' Like the other Available lists, it keeps no cached result. Replacing ExamBoardLK changes
    ''' what the next read returns, but nothing is raised to tell bindings to read it again.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If ExamBoardLK IsNot Nothing Then
                Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return _LeaveReasonLK
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            _LeaveReasonLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK IsNot Nothing Then
                ' The key "LeaveReason" matches the property name without its LK suffix. Every
                ' lookup in this file follows that convention.
                Return FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", LeaveReasonLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return _DiscountCodeLK
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            _DiscountCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK IsNot Nothing Then
                ' Each of these getters repeats the same null check, so a Nothing list never
                ' reaches FilterLookup.
                Return FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", DiscountCodeLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            Return _LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            _LearningDurationLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If LearningDurationLK IsNot Nothing Then
                ' Key "LearningDuration". The result depends entirely on FilterLookup and the list
                ' stored at the time of the read.
                Return FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            Return _GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            _GenreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If GenreLK IsNot Nothing Then
                ' Key "Genre". Reading this property twice in one refresh filters the list twice.
                Return FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            Return _SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            _SubjectLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If SubjectLK IsNot Nothing Then
                ' Key "Subject". It returns Nothing when SubjectLK has not been set.
                Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return _VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            _VATCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If VATCodeLK IsNot Nothing Then
                ' Key "VATCode". The list given in is the stored reference itself, not a copy made
                ' here.
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return _LedgerCodeLK
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            _LedgerCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK IsNot Nothing Then
                ' Key "LedgerCode". The same null guard and filter call apply as for the other
                ' lookups.
                Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then
                ' Key "ServiceType". Callers receive whatever FilterLookup returns, with no
                ' further processing here.
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return _BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            _BursaryLK = value
        End Set
    End Property
    ''' <summary>
    ''' Last lookup pair. Adding a new lookup means adding a backing field, an LK property and an
    ''' Available property with its own key string, in the same shape.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If BursaryLK IsNot Nothing Then
                Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' Starts in MaintainPupil mode until something else assigns it.
    ''' </summary>
    Private m_ViewModelMode As ViewModelModeEnum = ViewModelModeEnum.MaintainPupil
    ''' <summary>
    ''' Contact information is shown by default, and the pupil-schools section starts expanded.
    ''' </summary>
    Private m_ShowContactInfomation As Boolean = True
    Private m_PupilSchools_Expanded As Boolean = True

    ''' <summary>
    ''' Field initialisers run for each new instance before the constructor body, so these labels
    ''' are captured once, at creation. A later configuration change does not reach an existing
    ''' instance. CurrentConfiguration must not be Nothing at that point, or construction fails with
    ''' a NullReferenceException, and this includes the parameterless constructor.
    ''' </summary>
    Private _PupilConsent1Label As String = XperiosViewModel.CurrentConfiguration.PupilConsent1Label
    Private _PupilConsent2Label As String = XperiosViewModel.CurrentConfiguration.PupilConsent2Label
    Private _PupilConsent3Label As String = XperiosViewModel.CurrentConfiguration.PupilConsent3Label
    Private _PupilConsent4Label As String = XperiosViewModel.CurrentConfiguration.PupilConsent4Label
    Private _PupilConsent5Label As String = XperiosViewModel.CurrentConfiguration.PupilConsent5Label
    Private _PupilConsent6Label As String = XperiosViewModel.CurrentConfiguration.PupilConsent6Label

    ''' <summary>
    ''' These headings are fixed English text set here. Unlike the field labels further down, they
    ''' do not go through XperiosLanguage.
    ''' </summary>
    Private _PersonalDetails_Heading_Label As String = "Personal Details"
    Private _PersonalDetails_SubHeading_Label As String = "Defines this Pupils Personal Details"
    Private _ContactsArea_Heading_Label As String = "Contacts Area"
    Private _ContactsArea_SubHeading_Label As String = "Defines this Pupils Contacts"
    Private _MedicalDetails_Heading_Label As String = "Medical and Dietary Details"
    Private _MedicalDetails_SubHeading_Label As String = "Defines this Pupils Medical and Dietary Details"
    Private _SchoolDetails_Heading_Label As String = "School Details"
    Private _SchoolDetails_SubHeading_Label As String = "Defines this Pupils School Details"


    ''' <summary>
    ''' Sets no root, parent, composite flag or contact, and does not call InitialiseViewModel. Only
    ''' the field initialisers above run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a fully wired pupil view model. The order matters: the root, parent and composite
    ''' flag are recorded first, then IncludeContact and the optional ContactViewModel.
    ''' InitialiseViewModel comes last, so it runs with all of that context already in place.
    ''' </summary>
    Public Sub New(IncludeContact As Boolean, RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)

        'Record the context and composite view model flag
        SetRootViewModel(RootViewModel)
        ' Stored before InitialiseViewModel runs, so initialisation can reach the parent.
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        Me.IncludeContact = IncludeContact

        ' When IncludeContact is False, this constructor leaves ContactViewModel unassigned.
        If IncludeContact Then
            ' The contact receives the same root, parent and composite flag as this pupil. Its
            ' parent is therefore the pupil's parent, not this pupil.
            Me.ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        End If

        ' Called only after every context property above has been set. If it were moved earlier,
        ' it would run with those properties still unset.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Reports success without loading anything. The LK lists are filled only through their
    ''' setters.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' CType does a checked reference cast. An argument that is not a PupilViewModel throws
    ''' InvalidCastException, while Nothing passes through as Nothing.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, PupilViewModel)
    End Sub

    ''' <summary>
    ''' Has no body, so calling it leaves every list and value in this class unchanged.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' The generic record ID maps straight onto PupilID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        PupilID = ID
    End Sub

#Region "Contact Object references"

    ''' <summary>
    ''' Outside the designer, the null-conditional gives Nothing when Contact1ID_ContactLK is
    ''' Nothing, so a pupil with no linked contact shows no name. In design mode a placeholder
    ''' string is returned instead.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Contact1ID_ContactLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' Uses the user-defined label when UserGetLabelDsc returns True, relying on the call to fill
    ''' Value. Otherwise it asks XperiosLanguage with the key "ContactName" and the English text
    ''' "Contact Name".
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactName_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_ContactName), Value) Then Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility always wins. Only Notspecified falls
    ''' through to ViewMode, and an unrecognised result hides the field.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' In VB, comparing a Nothing string with "" gives True. So with no
                            ' linked contact in ExcludeUnpopulated mode the field is hidden. With
                            ' ContactName "Smith Ltd" it is shown. In the designer the placeholder
                            ' is non-empty, so the field is always shown there.
                            Return If(Contact1ID_ContactName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Individual is a Boolean, so it never has the "empty" state that the string fields use for
    ''' hiding.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact1ID_Individual As Boolean
        Get
            ' Nothing converted to Boolean is False, so in design mode this returns False and not
            ' a placeholder.
            If Bootstrapper.IsDesignMode Then Return Nothing

            ' The null-conditional gives a nullable Boolean. If(..., False) turns a missing
            ' contact into False, so "no contact" and "not an individual" look the same to
            ' callers.
            Return If(Contact1ID_ContactLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Individual_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_Individual), Value) Then Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' A False value does not count as unpopulated, so when Notspecified the field is shown in
    ''' every ViewMode, including ExcludeUnpopulated.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the Title column of tblContact with a MaxLength of 10.
    ''' The getter returns the linked contact's Title, or Nothing when there is none.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Contact1ID_ContactLK?.Title
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Title_Label As String
        Get
            Dim Value As String = ""
            ' Falls back to the language key "Title" when no user label is defined for
            ' Contact1ID_Title.
            If Not UserGetLabelDsc(NameOf(Contact1ID_Title), Value) Then Return XperiosLanguage.GetLanguageString("Title", "Title")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' Example: with the contact's Title "Mr" the field is shown. With
                            ' Title Nothing or "", or no contact at all, it is hidden, but only in
                            ' ExcludeUnpopulated mode.
                            Return If(Contact1ID_Title = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Returns the linked contact's FirstName, or Nothing when Contact1ID_ContactLK is
            ' Nothing.
            Return Contact1ID_ContactLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Contact1ID_FirstName_Label As String
        Get
            Dim Value As String = ""
            ' Language key "FirstName", with the English text "First Name" passed alongside it.
            If Not UserGetLabelDsc(NameOf(Contact1ID_FirstName), Value) Then Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' Uses the same Nothing-equals-empty rule as ContactName, so a missing
                            ' contact hides this field in ExcludeUnpopulated mode.
                            Return If(Contact1ID_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            ' Returns the linked contact's MiddleName. A contact with no middle name returns the
            ' same empty or Nothing value as a missing contact.
            Return Contact1ID_ContactLK?.MiddleName
        End Get
    End Property

    Public ReadOnly Property Contact1ID_MiddleName_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_MiddleName), Value) Then Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_MiddleName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' The middle name is often blank, so in ExcludeUnpopulated mode this
                            ' field may be hidden even when the contact exists.
                            Return If(Contact1ID_MiddleName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' Returns the linked contact's LastName, or Nothing when no contact is linked.
            Return Contact1ID_ContactLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LastName_Label As String
        Get
            Dim Value As String = ""
            ' The user label looked up under NameOf(Contact1ID_LastName) takes priority over the
            ' "LastName" language key.
            If Not UserGetLabelDsc(NameOf(Contact1ID_LastName), Value) Then Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            Return If(Contact1ID_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            ' Returns the linked contact's KnownAs. Nothing here is derived from the other name
            ' fields.
            Return Contact1ID_ContactLK?.KnownAs
        End Get
    End Property

    Public ReadOnly Property Contact1ID_KnownAs_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_KnownAs), Value) Then Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_KnownAs))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' Hidden in ExcludeUnpopulated mode whenever KnownAs is Nothing or "",
                            ' even if a first or last name is present.
                            Return If(Contact1ID_KnownAs = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' The personal Email and the WorkEmail below are separate contact fields, each with
            ' its own label and visibility.
            Return Contact1ID_ContactLK?.Email
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Email_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_Email), Value) Then Return XperiosLanguage.GetLanguageString("Email", "Email")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' The check runs against Contact1ID_Email as returned, so a
                            ' design-mode placeholder always counts as populated.
                            Return If(Contact1ID_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Returns the linked contact's WorkEmail, or Nothing when no contact is linked.
            Return Contact1ID_ContactLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WorkEmail_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_WorkEmail), Value) Then Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            Return If(Contact1ID_WorkEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact1ID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' Returns the linked contact's WebSiteURL as stored. Nothing here checks or changes
            ' its format.
            Return Contact1ID_ContactLK?.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WebSiteURL_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_WebSiteURL), Value) Then Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' Hidden only when ViewMode is ExcludeUnpopulated and the URL is
                            ' Nothing or "". Any other ViewMode shows it.
                            Return If(Contact1ID_WebSiteURL = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' The two land lines are separate fields, each with its own label key and visibility
            ' rule.
            Return Contact1ID_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine1_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_LandLine1), Value) Then Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' Each land line is judged on its own value, so LandLine1 can be
                            ' hidden while LandLine2 is shown.
                            Return If(Contact1ID_LandLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            ' Returns the linked contact's LandLine2, or Nothing when Contact1ID_ContactLK is
            ' Nothing.
            Return Contact1ID_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine2_Label As String
        Get
            Dim Value As String = ""
            If Not UserGetLabelDsc(NameOf(Contact1ID_LandLine2), Value) Then Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ID_LandLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditorModeEnum.ExcludeUnpopulated
                            ' Same rule as every string field in this region: only a Nothing or ""
                            ' value hides it, and only in ExcludeUnpopulated mode.
                            Return If(Contact1ID_LandLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

End Class
