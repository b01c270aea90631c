' Backs a list screen of consultation event service type rows with three kinds of support: header
' text for each column, lookup lists for the pickers, and change tracking on the root view model.
' Each column label first asks UserGetLabelDsc for a user-specific caption keyed by field name,
' then falls back to XperiosLanguage with a built-in English default. Each lookup pair either
' keeps its list locally or, for a dependency instance, fetches the same-named property from
' ParentViewModel through GetValue. The Available variants return FilterLookup's result over the
' local list. IncrementUpdateStages bumps the root's UpdateStages when any row carries pending
' changes.
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventServiceTypeViewModel)


#Region "Constructors"

    ''' <summary>
    ''' Default constructor for the ConsultationEventServiceTypeViewModelCollection.
    ''' </summary>
    ''' <param name="RootViewModel">The root view model object, if any.</param>
    ''' <param name="ParentViewModel">The parent view model object, if any.</param>
    ''' <param name="IsDependancyViewModel">Indicates whether this is a dependancy view model.</param>
    ''' <remarks>
    '''"Dependancy view models are not instanciated, but reference their parent's collections of themselves."
    ''' </remarks>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        'Set the root view model.
        Me.SetRootViewModel(RootViewModel)

        'Set the parent view model.
        Me.ParentViewModel = ParentViewModel

        'Set that this is a dependancy view model.
        Me.IsDependancyViewModel = IsDependancyViewModel

        ' All flags are assigned before InitialiseViewModel runs, so they already hold their final
        ' values during initialisation; keep these assignments ahead of that call.
        Me.ComplexViewModel = False

        ' Called last, after root, parent and dependency flag are in place; the LK getters below
        ' read ParentViewModel whenever IsDependancyViewModel is True, so the parent must be set
        ' first.
        Me.InitialiseViewModel()

    End Sub

#End Region

#Region "Column Labels"

    ''' <summary>
    ''' Every label property follows the same two-step lookup. When UserGetLabelDsc returns True,
    ''' whatever it left in userStr is returned. Otherwise the language table is asked for the same
    ''' key with the English default, so with no user label this yields
    ''' GetLanguageString("ActivityID", "Activity ID").
    ''' </summary>
    Public ReadOnly Property ActivityID_ColLabel As String
        Get
            ' Starts empty and is passed into UserGetLabelDsc; the language lookup below replaces
            ' it only when the user lookup returns False.
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ActivityID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' The key string matches the property's prefix; renaming the property without also changing
    ''' both key literals would break the link to stored user labels and language entries.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ActivityPlan", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' Key and English default are identical here, so with no user label and no language entry the
    ''' header reads "Audition".
    ''' </summary>
    Public ReadOnly Property Audition_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("Audition", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property CentreID_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("CentreID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property ConsultationEvent_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ConsultationEvent", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' The field key is the full entity name, which gives the column holding the row's own service
    ''' type a header distinct from the ServiceType column below.
    ''' </summary>
    Public ReadOnly Property ConsultationEventServiceType_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ConsultationEventServiceType", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ConsultationEventServiceType", "Consultation Event Service Type")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property Description_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("Description", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' EventID has a label here, while its lookup list further down is keyed "Event" rather than
    ''' "EventID".
    ''' </summary>
    Public ReadOnly Property EventID_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("EventID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property ExamSession_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ExamSession", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property GroupID_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("GroupID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' SchoolID has a column label but no LK lookup pair in this class, unlike CentreID, GroupID
    ''' and TeacherID.
    ''' </summary>
    Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("SchoolID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ServiceType", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("ServiceTypeCategory", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' Same pattern; an empty user label still counts as found if UserGetLabelDsc returns True, and
    ''' then no language fallback happens.
    ''' </summary>
    Public ReadOnly Property Study_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("Study", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("Study", "Study")
            End If
            Return userStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("TeacherID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return userStr
        End Get
    End Property

    ''' <summary>
    ''' VenueID has a column label but no lookup pair in this class, so only its header is resolved
    ''' here.
    ''' </summary>
    Public ReadOnly Property VenueID_ColLabel As String
        Get
            Dim userStr As String = ""
            If Me.UserGetLabelDsc("VenueID", userStr) = False Then
                userStr = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return userStr
        End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Adds at most one to RootViewModel.UpdateStages per call, however many rows are pending. For
    ''' example, three modified rows plus one deleted row gives +1, and zero pending rows leaves the
    ''' counter unchanged. Rows whose ItemModelBase is Nothing are ignored.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        ' Without a root there is no counter to raise, so the method returns before scanning the
        ' list.
        If Me.RootViewModel Is Nothing Then
            Exit Sub
        End If

        'Increment the root view model's update stages.
        If Me.VmList _
            .Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                               x.ItemModelBase.IsAddedOrModifiedOrDeleted) _
            .Count _
            <> 0 Then
            ' A single increment, not the count of pending rows.
            Me.RootViewModel.UpdateStages += 1
        End If

    End Sub

#Region "LK Collections"

    ''' <summary>
    ''' Backing store, used only when this instance is not a dependency view model.
    ''' </summary>
    Private m_AuditionLK As System.Collections.Generic.List(Of LKAuditionViewModel)
    Public Property AuditionLK() As System.Collections.Generic.List(Of LKAuditionViewModel)
        Get
            ' A dependency instance returns the parent's list, found by the literal name
            ' "AuditionLK", which must match a property the parent exposes. Renaming either side
            ' silently breaks the link.
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKAuditionViewModel))("AuditionLK")
            Else
                Return Me.m_AuditionLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKAuditionViewModel))
            ' The setter always writes the local field, even on a dependency instance. There the
            ' getter keeps returning the parent's list, so the assigned value is not seen through
            ' this property.
            Me.m_AuditionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and not cached here: on a non-dependency instance each read calls FilterLookup
    ''' with the "Audition" key and the current AuditionLK list. A dependency instance asks the
    ''' parent for its own AvailableAuditionLK instead.
    ''' </summary>
    Public ReadOnly Property AvailableAuditionLK() As System.Collections.Generic.List(Of LKAuditionViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKAuditionViewModel))("AvailableAuditionLK")
            Else
                Return Me.FilterLookup(Of LKAuditionViewModel)("Audition", Me.AuditionLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same local-or-parent pattern as AuditionLK, for centre lookups.
    ''' </summary>
    Private m_CentreLK As System.Collections.Generic.List(Of LKCentreViewModel)
    Public Property CentreLK() As System.Collections.Generic.List(Of LKCentreViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKCentreViewModel))("CentreLK")
            Else
                Return Me.m_CentreLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKCentreViewModel))
            Me.m_CentreLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableCentreLK() As System.Collections.Generic.List(Of LKCentreViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKCentreViewModel))("AvailableCentreLK")
            Else
                ' The filter key is "Centre", not the column key "CentreID", so the two name sets
                ' must be kept in step separately.
                Return Me.FilterLookup(Of LKCentreViewModel)("Centre", Me.CentreLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Event lookup list, delegated to the parent's "EventLK" for dependency instances.
    ''' </summary>
    Private m_EventLK As System.Collections.Generic.List(Of LKEventViewModel)
    Public Property EventLK() As System.Collections.Generic.List(Of LKEventViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKEventViewModel))("EventLK")
            Else
                Return Me.m_EventLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKEventViewModel))
            Me.m_EventLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableEventLK() As System.Collections.Generic.List(Of LKEventViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKEventViewModel))("AvailableEventLK")
            Else
                ' Filtered with key "Event"; the matching column label is keyed "EventID".
                Return Me.FilterLookup(Of LKEventViewModel)("Event", Me.EventLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exam session lookups; here the lookup key and the column key are both "ExamSession".
    ''' </summary>
    Private m_ExamSessionLK As System.Collections.Generic.List(Of LKExamSessionViewModel)
    Public Property ExamSessionLK() As System.Collections.Generic.List(Of LKExamSessionViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKExamSessionViewModel))("ExamSessionLK")
            Else
                Return Me.m_ExamSessionLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKExamSessionViewModel))
            Me.m_ExamSessionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamSessionLK() As System.Collections.Generic.List(Of LKExamSessionViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
            Else
                Return Me.FilterLookup(Of LKExamSessionViewModel)("ExamSession", Me.ExamSessionLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Group lookup list; the column label uses "GroupID" while FilterLookup below uses "Group".
    ''' </summary>
    Private m_GroupLK As System.Collections.Generic.List(Of LKGroupViewModel)
    Public Property GroupLK() As System.Collections.Generic.List(Of LKGroupViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKGroupViewModel))("GroupLK")
            Else
                Return Me.m_GroupLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKGroupViewModel))
            Me.m_GroupLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableGroupLK() As System.Collections.Generic.List(Of LKGroupViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKGroupViewModel))("AvailableGroupLK")
            Else
                Return Me.FilterLookup(Of LKGroupViewModel)("Group", Me.GroupLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Service type lookups. These feed the ServiceType column, not the ServiceTypeCategory column,
    ''' which has no lookup pair here.
    ''' </summary>
    Private m_ServiceTypeLK As System.Collections.Generic.List(Of LKServiceTypeViewModel)
    Public Property ServiceTypeLK() As System.Collections.Generic.List(Of LKServiceTypeViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return Me.m_ServiceTypeLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKServiceTypeViewModel))
            Me.m_ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK() As System.Collections.Generic.List(Of LKServiceTypeViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return Me.FilterLookup(Of LKServiceTypeViewModel)("ServiceType", Me.ServiceTypeLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Study lookup list, with the same delegation rule: any non-False IsDependancyViewModel routes
    ''' reads to the parent.
    ''' </summary>
    Private m_StudyLK As System.Collections.Generic.List(Of LKStudyViewModel)
    Public Property StudyLK() As System.Collections.Generic.List(Of LKStudyViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKStudyViewModel))("StudyLK")
            Else
                Return Me.m_StudyLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKStudyViewModel))
            Me.m_StudyLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableStudyLK() As System.Collections.Generic.List(Of LKStudyViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKStudyViewModel))("AvailableStudyLK")
            Else
                Return Me.FilterLookup(Of LKStudyViewModel)("Study", Me.StudyLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Teacher lookups; the last of the eight LK pairs in this class.
    ''' </summary>
    Private m_TeacherLK As System.Collections.Generic.List(Of LKTeacherViewModel)
    Public Property TeacherLK() As System.Collections.Generic.List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return Me.m_TeacherLK
            End If
        End Get
        Set(value As System.Collections.Generic.List(Of LKTeacherViewModel))
            Me.m_TeacherLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK() As System.Collections.Generic.List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of System.Collections.Generic.List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                ' Filtered with key "Teacher", which differs from the "TeacherID" column label
                ' key.
                Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", Me.TeacherLK)
            End If
        End Get
    End Property

#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Passes the newly current row straight to the base class's CurrentListViewModelChangedAsync
    ''' and returns its task unawaited, so the caller receives the base result, and any fault in
    ''' that task, unchanged.
    ''' </summary>
    Private Function HandleCurrentListViewModelChangedAsync(value As ConsultationEventServiceTypeViewModel) As System.Threading.Tasks.Task(Of Boolean)
        Return MyBase.CurrentListViewModelChangedAsync(value)
    End Function

#End Region


End Class
