' Supplies the shared binding surface of the pupil activity view model: lookup lists, display text
' and flags derived from the service type category, teacher and lesson summaries, and language
' labels. Each lookup list is read from ParentCollection when one is attached and from the
' instance's own field otherwise. Its Available counterpart narrows that list through
' GetAvailableLK or FilterLookup. ActivityType, ActivityID and the Is...ServiceType flags all
' branch on ServiceTypeCategory, so they only mean something once that category is set, while the
' Is...Type flags test the runtime class instead. Setters go through ChangePropertyValue and
' RaisePropertyChanged, and some also announce the properties computed from the value they change.
Imports System.ComponentModel
Imports System.Reflection.Metadata
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.LanguageExtension

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

#Region " Private Vars "

#End Region 'Private Vars

#Region " Public Properties "

#End Region 'Public Properties

#Region " Common Binding Properties "

#Region " LK: ServiceType "

    ''' <summary>
    ''' Use when AvailableServiceTypeLK may be null to indicate unlimited available values,
    ''' as opposed to ServiceTypeLK which may be null to indicate that the data isn't present.
    ''' </summary>
    ''' <remarks>
    ''' ServiceTypeLK being null may indicate a developer error - that the data is required
    ''' but hasn't been loaded.
    ''' </remarks>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' GetAvailableLK is asked first, and a non-null result is used whatever ServiceTypeLK
            ' holds.
            Dim availableList = GetAvailableLK(Of LKServiceTypeViewModel)()
            ' Nothing comes back only when both sources are missing, so bindings can tell "no data
            ' loaded" apart from "no restriction list".
            If availableList Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' With no restriction list, the full list is passed to FilterLookup under the text
                ' key "ServiceType"; the key is plain text, so the compiler can't catch a mismatch
                ' with the lookup type.
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If
            ' ToList hands the binding a new list, so adding or removing items in it doesn't
            ' change the sequence GetAvailableLK returned.
            Return availableList.ToList()
        End Get
    End Property

#End Region 'LK: ServiceType

    ''' <summary>
    ''' Lookup lists are shared through ParentCollection: while a parent is attached, every read
    ''' goes to the parent's list and m_ResourceGroupLK is not consulted.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ResourceGroupLK
            Else
                Return ParentCollection.ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            ' The setter writes m_ResourceGroupLK whether or not a parent is attached, so a value
            ' set under a parent is stored but not returned until ParentCollection is Nothing.
            If ChangePropertyValue(m_ResourceGroupLK, value) Then
                ' The notice uses the name without the LK suffix; every lookup setter in this file
                ' follows that same naming.
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' For example, with GetAvailableLK returning Nothing and ResourceGroupLK holding 12 entries,
    ''' the result is FilterLookup over those 12 entries under the key "ResourceGroup".
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKResourceGroupViewModel)()
            If availableList Is Nothing AndAlso ResourceGroupLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' The key string must name the same lookup kind as the type argument and the list
                ' passed, here "ResourceGroup" with LKResourceGroupViewModel.
                Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Same parent-first read as ResourceGroupLK; a child view model returns whatever its
    ''' ParentCollection exposes for ResourceTypeLK.
    ''' </summary>
    Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ResourceTypeLK
            Else
                Return ParentCollection.ResourceTypeLK
            End If
        End Get
        Set(value As List(Of LKResourceTypeViewModel))
            ' Only an assignment that ChangePropertyValue reports as a change raises the notice;
            ' any other assignment leaves bindings unnotified.
            If ChangePropertyValue(m_ResourceTypeLK, value) Then
                RaisePropertyChanged("ResourceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Three outcomes: Nothing when neither source exists, the filtered full list when only
    ''' ResourceTypeLK exists, otherwise a copy of the available list.
    ''' </summary>
    Public ReadOnly Property AvailableResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKResourceTypeViewModel)()
            If availableList Is Nothing AndAlso ResourceTypeLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKResourceTypeViewModel)("ResourceType", ResourceTypeLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Remission lookups follow the parent-first read and own-field write used by the other lookup
    ''' lists.
    ''' </summary>
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_RemissionLK
            Else
                Return ParentCollection.RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            If ChangePropertyValue(m_RemissionLK, value) Then
                RaisePropertyChanged("Remission")
            End If
        End Set
    End Property

    ''' <summary>
    ''' When GetAvailableLK gives a list, RemissionLK isn't read after the null check, so the
    ''' available list fully replaces it.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKRemissionViewModel)()
            If availableList Is Nothing AndAlso RemissionLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKRemissionViewModel)("Remission", RemissionLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' A child with a ParentCollection reads the parent's ExamBoardGradeLK even if its own
    ''' m_ExamBoardGradeLK was set earlier.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ExamBoardGradeLK
            Else
                Return ParentCollection.ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            If ChangePropertyValue(m_ExamBoardGradeLK, value) Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            ' Both sources being Nothing gives Nothing, not an empty list, so a bound control sees
            ' no item source at all.
            If availableList Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Parent-first read, own-field write, as with the other lookup lists.
    ''' </summary>
    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ExamBoardCentreLK
            Else
                Return ParentCollection.ExamBoardCentreLK
            End If
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            If ChangePropertyValue(m_ExamBoardCentreLK, value) Then
                RaisePropertyChanged("ExamBoardCentre")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKExamBoardCentreViewModel)()
            If availableList Is Nothing AndAlso ExamBoardCentreLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' "ExamBoardCentre" is the key handed to FilterLookup for this lookup.
                Return FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", ExamBoardCentreLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Subject lookup, stored locally only when no ParentCollection is attached.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_SubjectLK
            Else
                Return ParentCollection.SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value) Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKSubjectViewModel)()
            If availableList Is Nothing AndAlso SubjectLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' A copy of the available list is returned when one exists; otherwise SubjectLK is
                ' filtered under the key "Subject".
                Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Prospectus item lookup, read from ParentCollection when attached.
    ''' </summary>
    Public Property ProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ProspectusItemLK
            Else
                Return ParentCollection.ProspectusItemLK
            End If
        End Get
        Set(value As List(Of LKProspectusItemViewModel))
            If ChangePropertyValue(m_ProspectusItemLK, value) Then
                RaisePropertyChanged("ProspectusItem")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKProspectusItemViewModel)()
            If availableList Is Nothing AndAlso ProspectusItemLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' The key "ProspectusItem" is paired with ProspectusItemLK here.
                Return FilterLookup(Of LKProspectusItemViewModel)("ProspectusItem", ProspectusItemLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' The Group lookup shares the name of the Group service type category but is a separate list
    ''' from the category test in IsGroupServiceType.
    ''' </summary>
    Public Property GroupLK As List(Of LKGroupViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_GroupLK
            Else
                Return ParentCollection.GroupLK
            End If
        End Get
        Set(value As List(Of LKGroupViewModel))
            If ChangePropertyValue(m_GroupLK, value) Then
                RaisePropertyChanged("Group")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKGroupViewModel)()
            If availableList Is Nothing AndAlso GroupLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' The key passed for this lookup is "Group".
                Return FilterLookup(Of LKGroupViewModel)("Group", GroupLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Exam session lookup, parent-first like the others.
    ''' </summary>
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_ExamSessionLK
            Else
                Return ParentCollection.ExamSessionLK
            End If
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            If ChangePropertyValue(m_ExamSessionLK, value) Then
                RaisePropertyChanged("ExamSession")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKExamSessionViewModel)()
            If availableList Is Nothing AndAlso ExamSessionLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' Filtered under "ExamSession" when GetAvailableLK gives Nothing.
                Return FilterLookup(Of LKExamSessionViewModel)("ExamSession", ExamSessionLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Audition lookup list; unrelated to the AuditionApplicantViewModel cast in ActivityID.
    ''' </summary>
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_AuditionLK
            Else
                Return ParentCollection.AuditionLK
            End If
        End Get
        Set(value As List(Of LKAuditionViewModel))
            If ChangePropertyValue(m_AuditionLK, value) Then
                RaisePropertyChanged("Audition")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKAuditionViewModel)()
            If availableList Is Nothing AndAlso AuditionLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKAuditionViewModel)("Audition", AuditionLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Teacher lookup list, separate from TeacherSummaryList, which holds this activity's own
    ''' teachers.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_TeacherLK
            Else
                Return ParentCollection.TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(m_TeacherLK, value) Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKTeacherViewModel)()
            If availableList Is Nothing AndAlso TeacherLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' Filtered under "Teacher" when there is no restriction list.
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Event lookup, read from ParentCollection when attached.
    ''' </summary>
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_EventLK
            Else
                Return ParentCollection.EventLK
            End If
        End Get
        Set(value As List(Of LKEventViewModel))
            If ChangePropertyValue(m_EventLK, value) Then
                RaisePropertyChanged("Event")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKEventViewModel)()
            If availableList Is Nothing AndAlso EventLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKEventViewModel)("Event", EventLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Centre lookup, parent-first read.
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_CentreLK
            Else
                Return ParentCollection.CentreLK
            End If
        End Get
        Set(value As List(Of LKCentreViewModel))
            If ChangePropertyValue(m_CentreLK, value) Then
                RaisePropertyChanged("Centre")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKCentreViewModel)()
            If availableList Is Nothing AndAlso CentreLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKCentreViewModel)("Centre", CentreLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Study lookup, parent-first read.
    ''' </summary>
    Public Property StudyLK As List(Of LKStudyViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_StudyLK
            Else
                Return ParentCollection.StudyLK
            End If
        End Get
        Set(value As List(Of LKStudyViewModel))
            If ChangePropertyValue(m_StudyLK, value) Then
                RaisePropertyChanged("Study")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKStudyViewModel)()
            If availableList Is Nothing AndAlso StudyLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                Return FilterLookup(Of LKStudyViewModel)("Study", StudyLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' Gender lookup, parent-first read; the setter announces "Gender".
    ''' </summary>
    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If ParentCollection Is Nothing Then
                Return m_GenderLK
            Else
                Return ParentCollection.GenderLK
            End If
        End Get
        Set(value As List(Of LKGenderViewModel))
            If ChangePropertyValue(m_GenderLK, value) Then
                RaisePropertyChanged("Gender")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            Dim availableList = GetAvailableLK(Of LKGenderViewModel)()
            If availableList Is Nothing AndAlso GenderLK Is Nothing Then
                Return Nothing
            End If
            If availableList Is Nothing Then
                ' Filtered under "Gender" when there is no restriction list.
                Return FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
            End If
            Return availableList.ToList()
        End Get
    End Property

    ''' <summary>
    ''' The base class has no venue and returns an empty string; subclasses with one can override
    ''' it.
    ''' </summary>
    Public Overridable ReadOnly Property VenueName As String Implements IPupilActivityViewModel.VenueName
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Maps ServiceTypeCategory to display text using the same category groups as ActivityID, so a
    ''' category added to one Select should be grouped the same way in the other.
    ''' </summary>
    Public ReadOnly Property ActivityType As String Implements IPupilActivityViewModel.ActivityType
        Get
            Select Case ServiceTypeCategory
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Audition
                    Return "Audition"
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Event
                    Return "Event"
                Case ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession
                    Return "Exam"
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Study
                    Return "Study"
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Group
                    Return "Membership"
                ' Both hire categories show as "Resource Hire"; IsPupilResourceHireServiceType and
                ' IsOrganisationResourceHireServiceType tell them apart.
                Case ServiceTypeModel.ServiceTypeCategoryEnum.PupVenueHire, ServiceTypeModel.ServiceTypeCategoryEnum.OrgVenueHire
                    Return "Resource Hire"
                ' Allowance is grouped as Teaching here, although IsTuitionServiceType excludes
                ' it: an Allowance activity shows "Teaching" yet reports IsTuitionServiceType
                ' False.
                Case ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne,
                     ServiceTypeModel.ServiceTypeCategoryEnum.CentreSmallGroup,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Allowance,
                     ServiceTypeModel.ServiceTypeCategoryEnum.School1To1,
                     ServiceTypeModel.ServiceTypeCategoryEnum.SchoolSmallGroup,
                     ServiceTypeModel.ServiceTypeCategoryEnum.IndirectTuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Home1To1
                    Return "Teaching"
                ' Any category not listed gives an empty string rather than an exception.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the identifier from the subclass chosen by ServiceTypeCategory, using the generic
    ''' DirectCast(Of T) call and then that subclass's own member.
    ''' </summary>
    Public ReadOnly Property ActivityID As Guid Implements IPupilActivityViewModel.ActivityID
        Get
            ' The Catch is empty, so if the cast or the member read throws, the getter ends
            ' without a Return and VB yields the default value, Guid.Empty.
            Try
                Select Case ServiceTypeCategory
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Audition
                        ' The null-conditional operators stop the chain when the cast gives
                        ' Nothing, so the member is never read on a missing object.
                        Return (Me?.DirectCast(Of AuditionApplicantViewModel)())?.AuditionApplicant
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Event
                        Return (Me?.DirectCast(Of EventDelegateViewModel)())?.EventDelegate
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession
                        Return (Me?.DirectCast(Of ExamSessionApplicantViewModel)())?.ExamSessionApplicant
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Study
                        Return (Me?.DirectCast(Of StudyMemberViewModel)())?.StudyMember
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Group
                        ' Group and hire branches read members ending in ID, while the others read
                        ' members named after the activity; each branch reads whatever its
                        ' subclass exposes.
                        Return (Me?.DirectCast(Of GroupMemberViewModel)())?.GroupMemberID
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.PupVenueHire, ServiceTypeModel.ServiceTypeCategoryEnum.OrgVenueHire
                        Return (Me?.DirectCast(Of HireViewModel)())?.HireID
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne,
                     ServiceTypeModel.ServiceTypeCategoryEnum.CentreSmallGroup,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Allowance,
                     ServiceTypeModel.ServiceTypeCategoryEnum.School1To1,
                     ServiceTypeModel.ServiceTypeCategoryEnum.SchoolSmallGroup,
                     ServiceTypeModel.ServiceTypeCategoryEnum.IndirectTuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Home1To1
                        Return (Me?.DirectCast(Of TuitionApplicantViewModel)())?.TuitionApplicant
                    ' Categories with no owning subclass return Nothing, which the Guid return
                    ' type turns into Guid.Empty.
                    Case Else
                        Return Nothing
                End Select
            Catch ex As Exception

            End Try
        End Get
    End Property

    ''' <summary>
    ''' Fixed at False and not Overridable, so subclasses can't change it by overriding.
    ''' </summary>
    Public ReadOnly Property ShowInstallments As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property BookerExists As Boolean
        Get
            ' Booker is a Nullable, so HasValue separates an assigned booker from none.
            Return Booker.HasValue
        End Get
    End Property

    Public ReadOnly Property Progressed_Visible As Boolean
        Get
            ' The progression section is shown only when ProgressedFrom has a value.
            Return ProgressedFrom.HasValue
        End Get
    End Property

    Public Property TeacherSummaryList As List(Of ITeacherSummary) Implements IPupilActivityViewModel.TeacherSummaryList
        Get
            Return m_TeacherSummaryList
        End Get
        Set(value As List(Of ITeacherSummary))
            If ChangePropertyValue(m_TeacherSummaryList, value) Then
                RaisePropertyChanged("TeacherSummaryList")
                ' ResolvedTeacherNames and its visibility flag are computed from this list, so
                ' they are announced with it; without these notices bound labels would keep the
                ' old names.
                RaisePropertyChanged("ResolvedTeacherNames")
                RaisePropertyChanged("ResolvedTeacherNames_Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Joins the teachers into one pipe-separated string, using CombineWithSpace to join each
    ''' summary's FirstName and LastName. A Nothing list gives "".
    ''' </summary>
    Public Overridable ReadOnly Property ResolvedTeacherNames As String
        Get
            If TeacherSummaryList Is Nothing Then
                Return ""
            Else

                Dim name As String = ""
                For Each summary As ITeacherSummary In TeacherSummaryList
                    ' The separator test looks at the text built so far, not at the position:
                    ' combined names "A","B" give "A|B", "","B" give "B", and "A","" give "A|".
                    If name <> "" Then name &= "|"
                    ' A Nothing entry in the list throws NullReferenceException when its FirstName
                    ' is read.
                    name &= summary.FirstName.CombineWithSpace(summary.LastName)
                Next
                Return name
            End If
        End Get
    End Property

    Public ReadOnly Property ResolvedTeacherNames_Visible As Boolean
        Get
            ' And evaluates both sides, so the overridable ResolvedTeacherNames runs twice; VB
            ' string comparison treats Nothing as "", so a Nothing from an override also gives
            ' False.
            Return ResolvedTeacherNames IsNot Nothing And ResolvedTeacherNames <> ""
        End Get
    End Property

    Public ReadOnly Property ResolvedTeacherNames_Label As String
        Get
            ' A literal, not looked up through XperiosLanguage like the labels further down, so it
            ' is the same text under every language setting.
            Return "Teacher(s)"
        End Get
    End Property

    Public Property CurrentTeachingGroup As String
        Get
            Return m_CurrentTeachingGroup
        End Get
        Set(value As String)
            If ChangePropertyValue(m_CurrentTeachingGroup, value) Then
                RaisePropertyChanged("CurrentTeachingGroup")
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentTeachingGroup_Label As String
        Get
            ' A fixed literal, like the other labels in this region.
            Return "Teaching Group"
        End Get
    End Property

    Public ReadOnly Property CurrentTeachingGroup_Visible As Boolean
        Get
            ' Both groups must match: Status "R" with plan type "S" shows the field, while "R"
            ' with "O" or "X" with "S" hides it. Or and And evaluate every comparison.
            Return (Status = "A" Or Status = "R" Or Status = "M") And (ActivityPlanType = "G" Or ActivityPlanType = "S" Or ActivityPlanType = "U")
        End Get
    End Property

    Public Property CurrentLessonTime As String
        Get
            Return m_CurrentLessonTime
        End Get
        Set(value As String)
            If ChangePropertyValue(m_CurrentLessonTime, value) Then
                RaisePropertyChanged("CurrentLessonTime")
                ' CurrentLessonTime_Formatted and CurrentLessonTime_Visible are derived from this
                ' string, hence the extra notices.
                RaisePropertyChanged("CurrentLessonTime_Formatted")
                RaisePropertyChanged("CurrentLessonTime_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentLessonTime_Label As String
        Get
            Return "Time"
        End Get
    End Property

    Public ReadOnly Property CurrentLessonTime_Visible As Boolean
        Get
            ' Plan type "U" hides the time even when one is stored; otherwise any non-Nothing
            ' string, including "", makes it visible.
            Return ActivityPlanType <> "U" AndAlso CurrentLessonTime IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CurrentLessonTime_Formatted As String
        Get
            If CurrentLessonTime IsNot Nothing Then
                ' CDate parses the stored string by VB's conversion rules and throws
                ' InvalidCastException if it can't. The pattern gives the short day name, then
                ' 12-hour time with AM/PM in the UI culture: a Monday at 14:30 shows as "Mon 02:30
                ' PM" under en-US.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:ddd hh:mm tt}", CDate(CurrentLessonTime))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property IsTuitionServiceType As Boolean Implements IPupilActivityViewModel.IsTuitionServiceType
        Get
            ' Tuition means indirect tuition or one of the five direct categories; Allowance
            ' belongs to neither.
            Return IsIndirectTuitionServiceType OrElse IsDirectTuitionServiceType
        End Get
    End Property

    Public ReadOnly Property IsIndirectTuitionServiceType As Boolean Implements IPupilActivityViewModel.IsIndirectTuitionServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.IndirectTuition
        End Get
    End Property

    Public ReadOnly Property IsDirectTuitionServiceType As Boolean Implements IPupilActivityViewModel.IsDirectTuitionServiceType
        Get
            ' The five direct categories; the three flags that follow split them into centre,
            ' school and home sets, and Is1to1TuitionServiceType takes the three one-to-one
            ' members.
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreSmallGroup OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Home1To1 OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.School1To1 OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolSmallGroup
        End Get
    End Property

    Public ReadOnly Property IsCentreDirectTuitionServiceType As Boolean Implements IPupilActivityViewModel.IsCentreDirectTuitionServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreSmallGroup
        End Get
    End Property

    Public ReadOnly Property IsSchoolDirectTuitionServiceType As Boolean Implements IPupilActivityViewModel.IsSchoolDirectTuitionServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.School1To1 OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolSmallGroup
        End Get
    End Property

    Public ReadOnly Property IsHomeDirectTuitionServiceType As Boolean Implements IPupilActivityViewModel.IsHomeDirectTuitionServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Home1To1
        End Get
    End Property

    Public ReadOnly Property Is1to1TuitionServiceType As Boolean Implements IPupilActivityViewModel.Is1to1TuitionServiceType
        Get
            ' Leaves out both small-group categories and Allowance.
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Home1To1 OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.School1To1
        End Get
    End Property

    Public ReadOnly Property IsAllowanceServiceType As Boolean Implements IPupilActivityViewModel.IsAllowanceServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Allowance
        End Get
    End Property

    Public ReadOnly Property IsAuditionServiceType As Boolean Implements IPupilActivityViewModel.IsAuditionServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Audition
        End Get
    End Property

    Public ReadOnly Property IsEventServiceType As Boolean Implements IPupilActivityViewModel.IsEventServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event
        End Get
    End Property

    Public ReadOnly Property IsExamSessionServiceType As Boolean Implements IPupilActivityViewModel.IsExamSessionServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession
        End Get
    End Property

    Public ReadOnly Property IsGroupServiceType As Boolean Implements IPupilActivityViewModel.IsGroupServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Group
        End Get
    End Property

    Public ReadOnly Property IsResourceHireServiceType As Boolean Implements IPupilActivityViewModel.IsResourceHireServiceType
        Get
            ' Pupil and organisation hire together; the next two flags test each one alone.
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.PupVenueHire OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.OrgVenueHire
        End Get
    End Property

    Public ReadOnly Property IsPupilResourceHireServiceType As Boolean Implements IPupilActivityViewModel.IsPupilResourceHireServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.PupVenueHire
        End Get
    End Property

    Public ReadOnly Property IsOrganisationResourceHireServiceType As Boolean Implements IPupilActivityViewModel.IsOrganisationResourceHireServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.OrgVenueHire
        End Get
    End Property

    Public ReadOnly Property IsStudyServiceType As Boolean Implements IPupilActivityViewModel.IsStudyServiceType
        Get
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study
        End Get
    End Property

    Public ReadOnly Property IsSingleTeacherServiceType As Boolean Implements IPupilActivityViewModel.IsSingleTeacherServiceType
        Get
            ' The three categories of Is1to1TuitionServiceType plus Allowance: CentreSmallGroup
            ' gives False, Allowance gives True.
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Allowance OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreOneToOne OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Home1To1 OrElse
                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.School1To1
        End Get
    End Property

    Public ReadOnly Property IsAuditionMemberType As Boolean Implements IPupilActivityViewModel.IsAuditionMemberType
        Get
            ' IsAssignableFrom is True when the runtime class is AuditionApplicantViewModel or one
            ' of its base classes, so an instance of a class derived from it gives False. These
            ' ...Type flags test the class, not ServiceTypeCategory.
            Return Me.GetType().IsAssignableFrom(GetType(AuditionApplicantViewModel))
        End Get
    End Property

    Public ReadOnly Property IsEventDelegateType As Boolean Implements IPupilActivityViewModel.IsEventDelegateType
        Get
            ' Same runtime-class test against EventDelegateViewModel.
            Return Me.GetType().IsAssignableFrom(GetType(EventDelegateViewModel))
        End Get
    End Property

    Public ReadOnly Property IsExamSessionApplicantType As Boolean Implements IPupilActivityViewModel.IsExamSessionApplicantType
        Get
            Return Me.GetType().IsAssignableFrom(GetType(ExamSessionApplicantViewModel))
        End Get
    End Property

    Public ReadOnly Property IsGroupMemberType As Boolean Implements IPupilActivityViewModel.IsGroupMemberType
        Get
            ' GroupMemberViewModel is also the class ActivityID casts to for the Group category.
            Return Me.GetType().IsAssignableFrom(GetType(GroupMemberViewModel))
        End Get
    End Property

    Public ReadOnly Property IsHireType As Boolean Implements IPupilActivityViewModel.IsHireType
        Get
            Return Me.GetType().IsAssignableFrom(GetType(HireViewModel))
        End Get
    End Property

    Public ReadOnly Property IsPurchaseType As Boolean Implements IPupilActivityViewModel.IsPurchaseType
        Get
            ' PurchaseViewModel is the one class tested here that no ActivityID branch casts to.
            Return Me.GetType().IsAssignableFrom(GetType(PurchaseViewModel))
        End Get
    End Property

    Public ReadOnly Property IsStudyMemberType As Boolean Implements IPupilActivityViewModel.IsStudyMemberType
        Get
            Return Me.GetType().IsAssignableFrom(GetType(StudyMemberViewModel))
        End Get
    End Property

    Public ReadOnly Property IsTuitionApplicantType As Boolean Implements IPupilActivityViewModel.IsTuitionApplicantType
        Get
            ' TuitionApplicantViewModel is the class ActivityID casts to for all seven teaching
            ' categories.
            Return Me.GetType().IsAssignableFrom(GetType(TuitionApplicantViewModel))
        End Get
    End Property

#End Region 'Common Binding Properties

#Region " Language/UI Binding Properties "

    Public ReadOnly Property TransferedTo_Label As String
        Get
            ' Each label passes a language-table key together with English text; the key picks the
            ' entry, so it must keep its exact spelling when the display text changes.
            Return XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
        End Get
    End Property

    Public ReadOnly Property ActivityID_Label As String
        Get
            ' The key and the English text are the same string here.
            Return XperiosLanguage.GetLanguageString("ActivityID", "ActivityID")
        End Get
    End Property

    Public ReadOnly Property PupilDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil details")
        End Get
    End Property

    Public ReadOnly Property Information_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Information_Label", "Information")
        End Get
    End Property

    Public ReadOnly Property Finance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Finance_Label", "Finance")
        End Get
    End Property

    Public ReadOnly Property Date_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Date_Label", "Date :")
        End Get
    End Property

    Public ReadOnly Property LeaveRequest_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LeaveRequest_Label", "Leave Request")
        End Get
    End Property

    Public ReadOnly Property ChangeRequest_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ChangeRequest_Label", "Change Request")
        End Get
    End Property

    Public ReadOnly Property Finished_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Finished_Label", "Finished")
        End Get
    End Property

    Public ReadOnly Property ChargeDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ChargeDetails_Label", "Charge Details")
        End Get
    End Property

    Public ReadOnly Property Detail_Header As String
        Get
            ' The key is "TabDetail_Label", not one matching this property's name.
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property PupilDetails_Header As String
        Get
            ' Shares the key "PupilDetails_Label" with PupilDetails_Label above but passes "Pupil
            ' Details" rather than "Pupil details".
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property AuditionDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionDetails_Header", "Audition Details")
        End Get
    End Property

    Public ReadOnly Property Reason_Header As String
        Get
            ' The key "Reason" has no _Label suffix, like the TransferedTo and ActivityID keys
            ' above.
            Return XperiosLanguage.GetLanguageString("Reason", "Reason")
        End Get
    End Property

#End Region 'Language/UI Binding Properties

End Class
