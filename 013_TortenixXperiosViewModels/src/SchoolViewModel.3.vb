' Backs a school record screen. DisplayName and AbbrvDsc are built from fallback chains, the
' record's contact associations, venue rooms and subsidies are held as child collections with
' selected-item pass-throughs, lookup lists each come with a filtered "Available" variant, and
' editor fields for area, funding and local authority get labels and visibility rules. The loading
' constructor must run its steps in order: root, parent and flags are set, the optional
' ContactViewModel is created, then DefineDependantViewModels builds the three collections, and
' InitialiseViewModel runs last. The Current* properties and the Add* methods all go through those
' collections, so they depend on the collections having been built. Each Add* method creates a
' child model on ItemModel, wraps it, flags the record Modified and refreshes the matching
' collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.WPFNavigation
Imports System.Collections.ObjectModel

''' <summary>
''' SchoolViewModel
''' </summary>
Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel
#Region "Properties"
    ''' <summary>
    ''' Holds the contact part of the school; the loading constructor fills it only when
    ''' IncludeContact is True, otherwise it stays Nothing unless assigned later.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel
        Get
            Return _ContactViewModel
        End Get
        Set(value As ContactViewModel)
            _ContactViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Short code for the record, resolved by priority: a fixed design-time value, then GetAbbrv,
    ''' then the linked lookup view model's abbreviation, and finally an abbreviation derived from
    ''' DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' In the designer no record is loaded, so a fixed two-letter sample is returned and
            ' none of the fallbacks below run.
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If
            Dim sRtn = GetAbbrv()
            ' An empty string from GetAbbrv means no explicit value, so the fallbacks apply; a
            ' non-empty value is returned unchanged.
            If sRtn = "" Then
                If LKViewModel Is Nothing Then
                    ' Without a linked lookup view model, the abbreviation is computed from
                    ' DisplayName, which runs its own fallback chain first; for example, a name
                    ' coming from the contact is what GetAbbreviation receives.
                    sRtn = GetAbbreviation(DisplayName)
                Else
                    sRtn = LKViewModel.AbbrvDsc
                End If
            End If
            Return sRtn
        End Get
    End Property

    ''' <summary>
    ''' Record title, resolved by priority: GetDisplayName, then the linked lookup view model's
    ''' name, then the contact name, and finally a placeholder for unsaved new records. Worked case:
    ''' GetDisplayName gives "", LKViewModel is Nothing, ContactName is Nothing and
    ''' ItemModel.IsAdded is True, so the result is "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sRtn As String = GetDisplayName()
            If sRtn = "" Then
                If LKViewModel Is Nothing Then
                    ' This branch reads ContactViewModel, which the loading constructor creates
                    ' only when IncludeContact is True; a Nothing ContactName is mapped to "" so
                    ' the emptiness test below works.
                    sRtn = If(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
                    If sRtn = "" Then
                        ' The placeholder is used only for a record flagged as added; an existing
                        ' record with no name returns "".
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            sRtn = "Adding New Record"
                        End If
                    End If
                Else
                    sRtn = LKViewModel.DisplayName
                End If
            End If
            Return sRtn
        End Get
    End Property

    ''' <summary>
    ''' Child list of contact associations for this school, built in DefineDependantViewModels and
    ''' emptied in ClearDependencyLists.
    ''' </summary>
    Public Property ContactAssociationViewModelCollection As ContactAssociationViewModelCollection
        Get
            Return _ContactAssociationViewModelCollection
        End Get
        Set(value As ContactAssociationViewModelCollection)
            _ContactAssociationViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to the collection's selected item, so reading it before the collection exists
    ''' fails.
    ''' </summary>
    Public Property CurrentContactAssociationViewModel As ContactAssociationViewModel
        Get
            Return Me.ContactAssociationViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ContactAssociationViewModel)
            ' The change notification is raised only when ChangePropertyValue returns True, and
            ' the empty string is passed as its third argument.
            If ChangePropertyValue(Me.ContactAssociationViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentContactAssociationViewModel")
        End Set
    End Property

    Public Property SubsidyViewModelCollection As SubsidyViewModelCollection
        Get
            Return _SubsidyViewModelCollection
        End Get
        Set(value As SubsidyViewModelCollection)
            _SubsidyViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through pattern as CurrentContactAssociationViewModel, over the subsidy
    ''' collection.
    ''' </summary>
    Public Property CurrentSubsidyViewModel As SubsidyViewModel
        Get
            Return Me.SubsidyViewModelCollection.CurrentListViewModel
        End Get
        Set(value As SubsidyViewModel)
            If ChangePropertyValue(Me.SubsidyViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentSubsidyViewModel")
        End Set
    End Property

    Public Property VenueRoomViewModelCollection As VenueRoomViewModelCollection
        Get
            Return _VenueRoomViewModelCollection
        End Get
        Set(value As VenueRoomViewModelCollection)
            _VenueRoomViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through pattern, over the venue room collection.
    ''' </summary>
    Public Property CurrentVenueRoomViewModel As VenueRoomViewModel
        Get
            Return Me.VenueRoomViewModelCollection.CurrentListViewModel
        End Get
        Set(value As VenueRoomViewModel)
            If ChangePropertyValue(Me.VenueRoomViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentVenueRoomViewModel")
        End Set
    End Property

    ''' <summary>
    ''' Records whether the constructor created a ContactViewModel for this instance.
    ''' </summary>
    Public Property IncludeContact As Boolean
        Get
            Return _IncludeContact
        End Get
        Set(value As Boolean)
            _IncludeContact = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes LKViewModel under the school-specific lookup type.
    ''' </summary>
    Public ReadOnly Property LKSchoolViewModel() As LKSchoolViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Set through SetParentExtractViewModel and stored on this instance.
    ''' </summary>
    Private Property ParentExtractViewModel As SchoolViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As SchoolViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' New - New paramaterless constructor for collection creation
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Used when a collection creates instances; it sets no root or parent and builds no child
        ' collections, so the Current* properties and Add* methods are not usable until those are
        ' set up.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' New - Loading / Normal use constructor
    ''' </summary>
    ''' <param name="RootViewModel"> Root record view model reference </param>
    ''' <param name="ParentViewModel"> Parent Viewmodel List </param>
    ''' <remarks></remarks>
    Public Sub New(IncludeContact As Boolean, ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        ' Order matters here: the root and parent must be set before the ContactViewModel and the
        ' child collections are built, because both are passed RootViewModel and a parent.
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact
        ' The contact view model shares the same root, parent and complex flag as this school.
        If IncludeContact Then Me.ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        DefineDependantViewModels()
        ' Runs after DefineDependantViewModels so the child collections already exist when
        ' initialisation uses them.
        InitialiseViewModel()
    End Sub
#End Region
#Region "Collections"
    ''' <summary>
    ''' Builds the three child collections, each with the record's root, this school as parent and
    ''' True as the third argument; ClearDependencyLists and the Add* methods expect them to exist.
    ''' </summary>
    Overrides Sub DefineDependantViewModels()
        Me.ContactAssociationViewModelCollection = New ContactAssociationViewModelCollection(RootViewModel, Me, True)
        Me.VenueRoomViewModelCollection = New VenueRoomViewModelCollection(Me.RootViewModel, Me, True)
        Me.SubsidyViewModelCollection = New SubsidyViewModelCollection(Me.RootViewModel, Me, True)

    End Sub

    ''' <summary>
    ''' The assignment narrows the interface argument to SchoolViewModel, so at run time the
    ''' argument must be a SchoolViewModel or the conversion throws.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub


    ''' <summary>
    ''' Empties all three child collections, passing True to each ClearCollection call; the
    ''' collection objects themselves are kept.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        Me.ContactAssociationViewModelCollection.ClearCollection(True)
        Me.VenueRoomViewModelCollection.ClearCollection(True)
        Me.SubsidyViewModelCollection.ClearCollection(True)


    End Sub

    ''' <summary>
    ''' Adds a contact association. ItemModel creates the child model, a view model is built over it
    ''' inside the association collection, the record is flagged Modified, and the collection is
    ''' refreshed with SetCurrentRecordEnum.Last so the last entry is selected.
    ''' </summary>
    Public Function AddContactAssociation() As ContactAssociationViewModel
        Dim mdlTmp = ItemModel.AddContactAssociation()
        ' The constructor is given the owning collection, True, the new model, Nothing and False;
        ' the returned instance is this wrapper.
        Dim vmTmp = New ContactAssociationViewModel(Me.ContactAssociationViewModelCollection, True, mdlTmp, Nothing, False)
        Modified = True
        ' The refresh comes after the model is added, so the rebuilt list includes the new entry.
        Me.ContactAssociationViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Last)
        Return vmTmp
    End Function
    ''' <summary>
    ''' Same sequence as AddContactAssociation, for a venue room.
    ''' </summary>
    Public Function AddVenueRoom() As VenueRoomViewModel
        Dim mdlTmp = ItemModel.AddVenueRoom()
        Dim vmTmp = New VenueRoomViewModel(Me.VenueRoomViewModelCollection, True, mdlTmp, Nothing, False)
        Modified = True
        Me.VenueRoomViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Last)
        Return vmTmp
    End Function
    ''' <summary>
    ''' Same sequence as AddContactAssociation, for a subsidy.
    ''' </summary>
    Public Function AddSubsidy() As SubsidyViewModel
        Dim mdlTmp = ItemModel.AddSubsidy()
        Dim vmTmp = New SubsidyViewModel(Me.SubsidyViewModelCollection, True, mdlTmp, Nothing, False)
        Modified = True
        Me.SubsidyViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Last)
        Return vmTmp
    End Function
#End Region
    ''' <summary>
    ''' Maps the generic record ID to this record's key property, SchoolID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
        Me.SchoolID = ID
    End Sub
#Region "Lookup Values"
    ''' <summary>
    ''' Full list of area lookup entries; AvailableAreaLK exposes the filtered view of it.
    ''' </summary>
    Public Property AreaLK As List(Of LKAreaViewModel)
        Get
            Return _AreaLK
        End Get
        Set(value As List(Of LKAreaViewModel))
            _AreaLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing while AreaLK is unset; otherwise it returns the result of FilterLookup with
    ''' the key "Area". Every Available*LK property below follows this pattern, each with its own
    ''' key.
    ''' </summary>
    Public ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
        Get
            If Me.AreaLK IsNot Nothing Then
                Return Me.FilterLookup("Area", Me.AreaLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Funding lookup entries, filtered under the key "Funding".
    ''' </summary>
    Public Property FundingLK As List(Of LKFundingViewModel)
        Get
            Return _FundingLK
        End Get
        Set(value As List(Of LKFundingViewModel))
            _FundingLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableFundingLK As List(Of LKFundingViewModel)
        Get
            If Me.FundingLK IsNot Nothing Then
                Return Me.FilterLookup("Funding", Me.FundingLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property JobRoleLK As List(Of LKJobRoleViewModel)
        Get
            Return _JobRoleLK
        End Get
        Set(value As List(Of LKJobRoleViewModel))
            _JobRoleLK = value
        End Set
    End Property
    ''' <summary>
    ''' An unset JobRoleLK gives Nothing here rather than an empty list, so bindings must tolerate
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If Me.JobRoleLK IsNot Nothing Then
                Return Me.FilterLookup("JobRole", Me.JobRoleLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
        Get
            Return _LocalAuthorityLK
        End Get
        Set(value As List(Of LKLocalAuthorityViewModel))
            _LocalAuthorityLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered under the key "LocalAuthority".
    ''' </summary>
    Public ReadOnly Property AvailableLocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
        Get
            If Me.LocalAuthorityLK IsNot Nothing Then
                Return Me.FilterLookup("LocalAuthority", Me.LocalAuthorityLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property PersonaLK As List(Of LKPersonaViewModel)
        Get
            Return _PersonaLK
        End Get
        Set(value As List(Of LKPersonaViewModel))
            _PersonaLK = value
        End Set
    End Property
    Public ReadOnly Property AvailablePersonaLK As List(Of LKPersonaViewModel)
        Get
            If Me.PersonaLK IsNot Nothing Then
                Return Me.FilterLookup("Persona", Me.PersonaLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ProspectusLK As List(Of LKProspectusViewModel)
        Get
            Return _ProspectusLK
        End Get
        Set(value As List(Of LKProspectusViewModel))
            _ProspectusLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered under the key "Prospectus".
    ''' </summary>
    Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
        Get
            If Me.ProspectusLK IsNot Nothing Then
                Return Me.FilterLookup("Prospectus", Me.ProspectusLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property SchoolCategoryLK As List(Of LKSchoolCategoryViewModel)
        Get
            Return _SchoolCategoryLK
        End Get
        Set(value As List(Of LKSchoolCategoryViewModel))
            _SchoolCategoryLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableSchoolCategoryLK As List(Of LKSchoolCategoryViewModel)
        Get
            If Me.SchoolCategoryLK IsNot Nothing Then
                Return Me.FilterLookup("SchoolCategory", Me.SchoolCategoryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property SchoolTypeLK As List(Of LKSchoolTypeViewModel)
        Get
            Return _SchoolTypeLK
        End Get
        Set(value As List(Of LKSchoolTypeViewModel))
            _SchoolTypeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered under the key "SchoolType".
    ''' </summary>
    Public ReadOnly Property AvailableSchoolTypeLK As List(Of LKSchoolTypeViewModel)
        Get
            If Me.SchoolTypeLK IsNot Nothing Then
                Return Me.FilterLookup("SchoolType", Me.SchoolTypeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            Return _TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            _TeacherLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.TeacherLK IsNot Nothing Then
                Return Me.FilterLookup("Teacher", Me.TeacherLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property WardLK As List(Of LKWardViewModel)
        Get
            Return _WardLK
        End Get
        Set(value As List(Of LKWardViewModel))
            _WardLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered under the key "Ward".
    ''' </summary>
    Public ReadOnly Property AvailableWardLK As List(Of LKWardViewModel)
        Get
            If Me.WardLK IsNot Nothing Then
                Return Me.FilterLookup("Ward", Me.WardLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return _AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            _AcademicYearLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.AcademicYearLK IsNot Nothing Then
                Return Me.FilterLookup("AcademicYear", Me.AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            Return _ActivityLK
        End Get
        Set(value As List(Of LKActivityViewModel))
            _ActivityLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered under the key "Activity".
    ''' </summary>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If Me.ActivityLK IsNot Nothing Then
                Return Me.FilterLookup("Activity", Me.ActivityLK)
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
            If Me.ServiceTypeLK IsNot Nothing Then
                Return Me.FilterLookup("ServiceType", Me.ServiceTypeLK)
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
            If Me.SubjectLK IsNot Nothing Then
                Return Me.FilterLookup("Subject", Me.SubjectLK)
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
    ''' <summary>
    ''' Filtered under the key "LedgerCode".
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If Me.LedgerCodeLK IsNot Nothing Then
                Return Me.FilterLookup("LedgerCode", Me.LedgerCodeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            Return _ActivityCancelReasonLK
        End Get
        Set(value As List(Of LKActivityCancelReasonViewModel))
            _ActivityCancelReasonLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            If Me.ActivityCancelReasonLK IsNot Nothing Then
                Return Me.FilterLookup("ActivityCancelReason", Me.ActivityCancelReasonLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property GroupLK As List(Of LKGroupViewModel)
        Get
            Return _GroupLK
        End Get
        Set(value As List(Of LKGroupViewModel))
            _GroupLK = value
        End Set
    End Property
    ''' <summary>
    ''' The key passed here is "Group".
    ''' </summary>
    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            If Me.GroupLK IsNot Nothing Then
                Return Me.FilterLookup("Group", Me.GroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            Return _ActivitySectionLK
        End Get
        Set(value As List(Of LKActivitySectionViewModel))
            _ActivitySectionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If Me.ActivitySectionLK IsNot Nothing Then
                Return Me.FilterLookup("ActivitySection", Me.ActivitySectionLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            Return _ActivityLevelLK
        End Get
        Set(value As List(Of LKActivityLevelViewModel))
            _ActivityLevelLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            If Me.ActivityLevelLK IsNot Nothing Then
                Return Me.FilterLookup("ActivityLevel", Me.ActivityLevelLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property UserLK As List(Of LKUserViewModel)
        Get
            Return _UserLK
        End Get
        Set(value As List(Of LKUserViewModel))
            _UserLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered under the key "User".
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If Me.UserLK IsNot Nothing Then
                Return Me.FilterLookup("User", Me.UserLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            Return _VenueRoomLK
        End Get
        Set(value As List(Of LKVenueRoomViewModel))
            _VenueRoomLK = value
        End Set
    End Property
    ''' <summary>
    ''' Venue room lookup entries; these are separate from the VenueRoomViewModelCollection child
    ''' list.
    ''' </summary>
    Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            If Me.VenueRoomLK IsNot Nothing Then
                Return Me.FilterLookup("VenueRoom", Me.VenueRoomLK)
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
            If Me.LearningDurationLK IsNot Nothing Then
                Return Me.FilterLookup("LearningDuration", Me.LearningDurationLK)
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
    ''' <summary>
    ''' Filtered under the key "Genre".
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If Me.GenreLK IsNot Nothing Then
                Return Me.FilterLookup("Genre", Me.GenreLK)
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
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If Me.ExamBoardLK IsNot Nothing Then
                Return Me.FilterLookup("ExamBoard", Me.ExamBoardLK)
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
    ''' <summary>
    ''' Filtered under the key "LeaveReason", the last lookup pair in this group.
    ''' </summary>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If Me.LeaveReasonLK IsNot Nothing Then
                Return Me.FilterLookup("LeaveReason", Me.LeaveReasonLK)
            Else
                Return Nothing
            End If
        End Get
    End Property


#End Region
#Region "VS Editor - Area"
    ''' <summary>
    ''' Attribute ties the field to tblArea.AreaDsc with a 30-character limit.
    ''' </summary>
    <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public ReadOnly Property Area_AreaDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AreaDsc Value)"
            ' The null-conditional operator gives Nothing when no area lookup is linked, rather
            ' than throwing.
            Return Me.Area_AreaLK?.AreaDsc
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the label; when it returns False, the text
    ''' comes from XperiosLanguage for the key "AreaDsc", with "Area" as the second argument.
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Label As String
        Get
            Dim sRtn As String = ""
            If UserGetLabelDsc("Area_AreaDsc", sRtn) = False Then sRtn = XperiosLanguage.GetLanguageString("AreaDsc", "Area")
            Return sRtn
        End Get
    End Property

    ''' <summary>
    ''' Explicit Hide or Show settings win. When nothing is specified, the field is hidden in View
    ''' mode only if it has no value, and it is shown in every other mode; any other enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Area_AreaDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so in View mode the field is hidden
                        ' both when no area is linked and when its description is empty.
                        If Area_AreaDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same label override-then-language lookup as above, for the key "Archive".
    ''' </summary>
    Public ReadOnly Property Area_Archive_Label As String
        Get
            Dim sRtn As String = ""
            If UserGetLabelDsc("Area_Archive", sRtn) = False Then sRtn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sRtn
        End Get
    End Property

    Public ReadOnly Property Area_Archive_Visible As Boolean
        Get
            ' When nothing is specified, both the View branch and the Else branch reach the
            ' DefaultShow return, so the archive field is shown in every view mode; only Hide or
            ' an unrecognised value hides it.
            Select Case Me.UserCodeCheckVisibility("Area_Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            GoTo DefaultShow
                        Case Else
DefaultShow:
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "VS Editor - Funding"
    ''' <summary>
    ''' Attribute ties the field to tblFunding.FundingDsc with a 30-character limit.
    ''' </summary>
    <VSEditor("tblFunding", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property Funding_FundingDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FundingDsc Value)"
            Return Me.Funding_FundingLK?.FundingDsc
        End Get
    End Property

    Public ReadOnly Property Funding_FundingDsc_Label As String
        Get
            Dim sRtn As String = ""
            If UserGetLabelDsc("Funding_FundingDsc", sRtn) = False Then sRtn = XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            Return sRtn
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Area_AreaDsc_Visible: in View mode, a missing or empty funding description
    ''' hides the field unless visibility is set explicitly.
    ''' </summary>
    Public ReadOnly Property Funding_FundingDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Funding_FundingDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Funding_FundingDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Funding_Archive_Label As String
        Get
            Dim sRtn As String = ""
            If UserGetLabelDsc("Funding_Archive", sRtn) = False Then sRtn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sRtn
        End Get
    End Property

    ''' <summary>
    ''' Every view mode ends at the same DefaultShow return, so an unspecified setting always shows
    ''' the field.
    ''' </summary>
    Public ReadOnly Property Funding_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Funding_Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            GoTo DefaultShow
                        Case Else
DefaultShow:
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "VS Editor - LocalAuthority"
    ''' <summary>
    ''' Attribute ties the field to tblLocalAuthority.LocalAuthorityDsc with a 50-character limit,
    ''' longer than the area and funding fields.
    ''' </summary>
    <VSEditor("tblLocalAuthority", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property LocalAuthority_LocalAuthorityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"
            Return Me.LocalAuthority_LocalAuthorityLK?.LocalAuthorityDsc
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Label As String
        Get
            Dim sRtn As String = ""
            ' Falls back to the language key "LocalAuthorityDsc", with "Local Authority" as the
            ' second argument, when no user label is found.
            If UserGetLabelDsc("LocalAuthority_LocalAuthorityDsc", sRtn) = False Then sRtn = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            Return sRtn
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other description fields: in View mode an empty local authority is hidden,
    ''' and in edit modes it is always shown unless set to Hide.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LocalAuthority_LocalAuthorityDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If LocalAuthority_LocalAuthorityDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Prospectus Load"
    ''' <summary>
    ''' Per-instance flag that starts False for each new view model.
    ''' </summary>
    Private ProspectusLoaded As Boolean = False

    ''' <summary>
    ''' Per-instance flag that starts False, like ProspectusLoaded.
    ''' </summary>
    Private ActivitiesLoaded As Boolean = False
#End Region
End Class
