' A list view model of ReportPupilViewModel items that supplies column headings, the ReportPeriod
' and Teacher lookup lists, and async loaders that fetch report pupil lookup models through a
' ReportPupilProxy and wrap each one in a new item view model. When IsDependancyViewModel is True,
' every lookup property reads its list by name from ParentViewModel instead of from this object's
' own fields. The loaders build each item with this collection as its owner and await the item's
' own data load before moving on. Only GetLookupListAsync calls RefreshCollectionList afterwards,
' and IncrementUpdateStages reports pending item changes to RootViewModel.
Option Explicit On
Option Strict On
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPupilViewModel)


    ''' <summary>
    ''' The root, parent and dependency flag are set before InitialiseViewModel so that
    ''' initialisation already sees them. IsDependancyViewModel defaults to True, so unless a caller
    ''' passes False the lookup properties below defer to ParentViewModel. ComplexViewModel is
    ''' always False for this collection.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        'Set properties
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        'Initialise
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Every _ColLabel getter follows the same pattern. UserGetLabelDsc fills Label through its
    ''' second argument and returns True when a label is found for the field key. Otherwise the
    ''' language string is used, with the English text as its default. For example, if no label
    ''' exists for "AuditionApplicant", the heading comes from XperiosLanguage and may be "Audition
    ''' Applicant".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("AuditionApplicant", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("EventDelegate", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("GroupMemberID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property NotificationSent_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("NotificationSent", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportAuthorisedBy", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportManagerAnnotation_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportManagerAnnotation", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportManagerAnnotation", "Report Manager Annotation")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportManagerComment_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportManagerComment", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportPeriod_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportPeriod", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportPupil_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportPupil", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportStatus_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportStatus", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportTeacherComment_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportTeacherComment", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property ReportTeacherID_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ReportTeacherID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReportTeacherID", "Report Teacher ID")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property SourceID_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("SourceID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property SourceType_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("SourceType", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property StudyMember_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("StudyMember", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            End If
            Return Label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ColLabel() As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("TuitionApplicant", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Adds at most one to RootViewModel.UpdateStages per call, however many items changed. Three
    ''' modified items still give +1, and no changed items give no increment. Without a root the
    ''' call does nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel Is Nothing Then Exit Sub
        'if List of fields has changed any information then increment the update stage
        'Increment the update stages if changes detected
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            Me.RootViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' Backing list used only when this collection is not a dependency. The setter always stores
    ''' the value, but the getter ignores it while IsDependancyViewModel is True.
    ''' </summary>
    Private m_ReportPeriodLK As List(Of LKReportPeriodViewModel)
    Public Property ReportPeriodLK() As List(Of LKReportPeriodViewModel)
        Get
            'If the viewmodel was loaded by a parent/dependant viewmodel then just return the parent object, otherwise return the collection on this object
            If IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKReportPeriodViewModel))("ReportPeriodLK")
            Return m_ReportPeriodLK
        End Get
        Set(value As List(Of LKReportPeriodViewModel))
            'When loading the list of values assign the loaded Values to the list
            m_ReportPeriodLK = value
        End Set
    End Property
    ''' <summary>
    ''' Gives the report period choices after FilterLookup is applied under the "ReportPeriod" key.
    ''' In the non-dependency case it filters the locally stored ReportPeriodLK, because the
    ''' dependency case has already returned.
    ''' </summary>
    Public ReadOnly Property AvailableReportPeriodLK() As List(Of LKReportPeriodViewModel)
        Get
            'If the viewmodel was loaded by a parent/dependant viewmodel then just return the parent object, otherwise return the collection on this object
            If IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKReportPeriodViewModel))("AvailableReportPeriodLK")
            Return Me.FilterLookup(Of LKReportPeriodViewModel)("ReportPeriod", Me.ReportPeriodLK)
        End Get
    End Property

    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            'If the viewmodel was loaded by a parent/dependant viewmodel then just return the parent object, otherwise return the collection on this object
            If IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            'When loading the list of values assign the loaded Values to the list
            m_TeacherLK = value
        End Set
    End Property
    ''' <summary>
    ''' Works like AvailableReportPeriodLK, but filters TeacherLK under the "Teacher" key, or reads
    ''' "AvailableTeacherLK" from the parent when this is a dependency.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
        Get
            'If the viewmodel was loaded by a parent/dependant viewmodel then just return the parent object, otherwise return the collection on this object
            If IsDependancyViewModel Then Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", Me.TeacherLK)
        End Get
    End Property

    ''' <summary>
    ''' Loads a single report pupil by ID and returns it in ReplyObject. On a failed proxy reply,
    ''' only the error context is returned and no view model is built. On success the new item is
    ''' fully data-loaded before it becomes the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportPupilViewModel))
        Dim ReplyContext = New ServerObjectReplyContext(Of ReportPupilViewModel)
        ' Using disposes the proxy after all the awaits inside the block finish, including the
        ' item's data load and SetCurrentListItemAsync. UseMaster is passed through unchanged.
        Using Proxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)
            Dim LKReply = Await Proxy.ReportPupilLookupItemAsync(ID)
            ' Both statements after Then run only on failure, so the error is recorded and the
            ' method returns immediately.
            If LKReply.Success = False Then ReplyContext.SetError(LKReply.ErrorContext, "") : Return ReplyContext
            Dim NewVM = New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = LKReply.Model}, False)
            Dim NewReply = Await NewVM.InitialiseDataloadAsync
            ReplyContext.ReplyObject = NewVM
            ' The item becomes current only after ReplyObject is assigned, so the returned context
            ' and the current item refer to the same view model.
            Await Me.SetCurrentListItemAsync(NewVM)
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Loads all report pupils matching Predicate, where an empty string is passed straight to the
    ''' proxy. The list is cleared before the server call, so with ClearList True a failed call
    ''' leaves the list empty. With ClearList False, new items are added without any check against
    ''' existing IDs.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using Proxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)
            Dim LKModelReply = Await Proxy.ReportPupilLookupAsync(Predicate)
            ' A failure returns the proxy's reply converted to a ServerReplyContext and skips
            ' RefreshCollectionList.
            If LKModelReply.Success = False Then Return LKModelReply.ToServerReplyContext()
            For Each ReportPupilModel In LKModelReply.ModelList
                Dim NewVM = New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = ReportPupilModel}, False)
                Dim NewReply = Await NewVM.InitialiseDataloadAsync
            Next
        End Using
        ' Runs only after every item's data load has completed successfully.
        Me.RefreshCollectionList()
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Loads the report pupils linked to one audition applicant. When ClearList is False, models
    ''' whose ID already exists in VmList are skipped, so repeated calls only add new rows. For
    ''' example, with A already listed and a reply of A and B, only B is created. When ClearList is
    ''' True no ID check is made.
    ''' </summary>
    Public Async Function GetLookupByAuditionApplicantAsync(AuditionApplicant As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using Proxy As New DataProxy.ReportPupilProxy(Me.UseMaster, False)
            Dim LKModelReply = Await Proxy.ReportPupilLookupByAuditionApplicantAsync(AuditionApplicant)
            If LKModelReply.Success = False Then Return LKModelReply.ToServerReplyContext()
            For Each ReportPupilModel In LKModelReply.ModelList
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.ID = ReportPupilModel.ID) Then Continue For
                Dim NewVM = New ReportPupilViewModel(Me, True, Nothing, New LKReportPupilViewModel With {.LKReportPupilModel = ReportPupilModel}, False)
                Dim NewReply = Await NewVM.InitialiseDataloadAsync
            Next
        End Using
        ' Unlike GetLookupListAsync, this method returns without calling RefreshCollectionList.
        Return New ServerReplyContext
    End Function
End Class
