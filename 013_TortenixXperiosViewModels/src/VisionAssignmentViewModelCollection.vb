' Holds a list of VisionAssignmentViewModel items and supplies everything a list screen needs
' around them: column header labels, lookup lists for teachers, vision periods, workflows and
' workflow items, and loading of vision assignment lookup records through VisionAssignmentProxy.
' Each label prefers a user-defined description and falls back to a language string with an
' English default. When IsDependancyViewModel is true, the lookup properties ignore their own
' fields and fetch the same-named value from ParentViewModel; otherwise they use the local field,
' and the Available variants pass it through FilterLookup. The proxy functions turn each server
' lookup model into an initialised item view model and then move the current record.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)

#Region "Constructors"
    ''' <summary>
    ''' The constructor sets the root, parent, dependency flag and ComplexViewModel before calling
    ''' InitialiseViewModel, so initialisation runs with all four already in place.
    ''' </summary>
    Public Sub New(
        ByVal RootViewModel As IUpdateableViewModel,
        ByVal ParentViewModel As IUpdateableViewModel,
        Optional ByVal IsDependancyViewModel As Boolean = True
    )
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        Me.InitialiseViewModel()
    End Sub
#End Region 'Constructors

#Region "IBaseColumnViewModel"
    ''' <summary>
    ''' Every label property follows one pattern: UserGetLabelDsc fills result and returns True when
    ''' a user label exists for the key; otherwise result comes from XperiosLanguage using the same
    ''' key, with the second argument as the fallback text. For example, with no user label for
    ''' "Moderator", the header is the language string "Moderator", defaulting to "Moderator".
    ''' </summary>
    Public ReadOnly Property Moderator_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("Moderator", result) Then
                result = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The key has no spaces ("ModeratorRequested"), but the fallback text has them ("Moderator
    ''' Requested"), so renaming the key never changes the default wording.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("ModeratorRequested", result) Then
                result = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("ModeratorResponse", result) Then
                result = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseDate_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("ModeratorResponseDate", result) Then
                result = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("ModeratorResponseNote", result) Then
                result = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Partner_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("Partner", result) Then
                result = XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PartnerRequested_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("PartnerRequested", result) Then
                result = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PartnerResponse_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("PartnerResponse", result) Then
                result = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PartnerResponseDate_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("PartnerResponseDate", result) Then
                result = XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("PartnerResponseNote", result) Then
                result = XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The key "TeacherID" is used both for the user label lookup and for the language string,
    ''' falling back to "Teacher ID".
    ''' </summary>
    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("TeacherID", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("VisionAssignment", result) Then
                result = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("VisionPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_ColLabel As String
        Get
            Dim result As String = ""

            If Not MyBase.UserGetLabelDsc("VisionWorkflow", result) Then
                result = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return result
        End Get
    End Property
#End Region 'IBaseColumnViewModel

#Region "IBaseListViewModel"
#End Region 'IBaseListViewModel

#Region "IUpdateableViewModel"
    ''' <summary>
    ''' Increment the UpdateStages
    ''' </summary>
    ''' <remarks>
    ''' Should be called in set_Property by a list view model to increment the 
    ''' Updatestage of the RootViewModel, ONLY if the value has been changed.
    ''' </remarks>
    Public Sub IncrementUpdateStages()
        ' The root's UpdateStages goes up by exactly one per call when at least one item has a
        ' non-null ItemModelBase that is added, modified or deleted. Three changed items still
        ' give +1. An empty list, items without an ItemModelBase, or a missing RootViewModel leave
        ' it unchanged.
        If MyBase.RootViewModel IsNot Nothing AndAlso (From x In Me.VmList
                                                       Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
            MyBase.RootViewModel.UpdateStages += 1
        End If
    End Sub
#End Region 'IUpdateableViewModel

#Region "System Lookup Collections"
    ''' <summary>
    ''' Backing store read only when IsDependancyViewModel is false; in dependency mode the getter
    ''' goes to the parent instead.
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)

    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                ' The string key must match the name the parent answers to in GetValue, so
                ' renaming this property means keeping the key in step.
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            End If
            Return Me.m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            ' The setter always writes the field, even in dependency mode, where the getter does
            ' not read it back.
            Me.m_TeacherLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            End If
            ' Filtering runs on every read against the current TeacherLK, keyed by "Teacher";
            ' nothing is cached here.
            Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", Me.TeacherLK)
        End Get
    End Property

    Private m_VisionPeriodLK As List(Of LKVisionPeriodViewModel)

    Public Property VisionPeriodLK As List(Of LKVisionPeriodViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                ' Same delegation as TeacherLK, keyed by "VisionPeriodLK".
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionPeriodViewModel))("VisionPeriodLK")
            End If
            Return Me.m_VisionPeriodLK
        End Get
        Set(value As List(Of LKVisionPeriodViewModel))
            Me.m_VisionPeriodLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVisionPeriodLK As List(Of LKVisionPeriodViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionPeriodViewModel))("AvailableVisionPeriodLK")
            End If
            ' Filtered with the "VisionPeriod" key over VisionPeriodLK, recomputed on each read.
            Return Me.FilterLookup(Of LKVisionPeriodViewModel)("VisionPeriod", Me.VisionPeriodLK)
        End Get
    End Property

    Private m_VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)

    Public Property VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                ' Same delegation pattern, keyed by "VisionWorkflowLK".
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionWorkflowViewModel))("VisionWorkflowLK")
            End If
            Return Me.m_VisionWorkflowLK
        End Get
        Set(value As List(Of LKVisionWorkflowViewModel))
            Me.m_VisionWorkflowLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionWorkflowViewModel))("AvailableVisionWorkflowLK")
            End If
            ' Filtered with the "VisionWorkflow" key over VisionWorkflowLK, recomputed on each
            ' read.
            Return Me.FilterLookup(Of LKVisionWorkflowViewModel)("VisionWorkflow", Me.VisionWorkflowLK)
        End Get
    End Property

    Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)

    Public Property VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                ' Same delegation pattern, keyed by "VisionWorkflowItemLK".
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionWorkflowItemViewModel))("VisionWorkflowItemLK")
            End If
            Return Me.m_VisionWorkflowItemLK
        End Get
        Set(value As List(Of LKVisionWorkflowItemViewModel))
            Me.m_VisionWorkflowItemLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If Me.IsDependancyViewModel = True Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionWorkflowItemViewModel))("AvailableVisionWorkflowItemLK")
            End If
            ' Filtered with the "VisionWorkflowItem" key over VisionWorkflowItemLK, recomputed on
            ' each read.
            Return Me.FilterLookup(Of LKVisionWorkflowItemViewModel)("VisionWorkflowItem", Me.VisionWorkflowItemLK)
        End Get
    End Property

#End Region 'System Lookup Collections

#Region "Proxy functions"
    ''' <summary>
    ''' Loads one vision assignment lookup record by ID, wraps it in a new item view model,
    ''' initialises it and makes it the current list item. On a failed server reply the returned
    ''' context carries the error and no ReplyObject, and the current item is left as it was.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of VisionAssignmentViewModel))
        Dim _ReplyContext As New ServerObjectReplyContext(Of VisionAssignmentViewModel)

        ' The proxy lives only inside the Using block and is disposed before the reply is
        ' returned; UseMaster is passed through from this collection.
        Using proxy As New VisionAssignmentProxy(Me.UseMaster, False)
            Dim _serverReply As ServerLKModelReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupItemAsync(ID)

            If _serverReply.Success = False Then
                ' Only the server's error context is copied; the second argument is an empty
                ' string.
                _ReplyContext.SetError(_serverReply.ErrorContext, "")
                Return _ReplyContext
            End If

            ' The server model is first wrapped in an LKVisionAssignmentViewModel, which is then
            ' handed to the item view model together with this collection as its first argument.
            Dim _viewModel As VisionAssignmentViewModel = New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = _serverReply.Model}, False)

            ' Data load is awaited before SetCurrentListItemAsync, so the item is fully loaded by
            ' the time it becomes current.
            Await _viewModel.InitialiseDataloadAsync()
            _ReplyContext.ReplyObject = _viewModel
            Await Me.SetCurrentListItemAsync(_viewModel)
        End Using
        Return _ReplyContext
    End Function

    ''' <summary>
    ''' Fetches all lookup records matching Predicate, with an empty string as the default, and
    ''' builds an item view model for each.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' With ClearList True the list is emptied before the server call, so a failed call leaves
        ' it empty; with False, new items are appended to what is already there.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using proxy As New VisionAssignmentProxy(Me.UseMaster, False)
            Dim _serverReply As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupAsync(Predicate)

            ' On failure the server reply is converted and returned at once, skipping
            ' RefreshCollectionList.
            If _serverReply.Success = False Then Return _serverReply.ToServerReplyContext

            ' Each new view model gets this collection as its first argument and is not otherwise
            ' stored here. An empty ModelList adds nothing but still reaches the refresh below.
            For Each model In _serverReply.ModelList
                Await New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel With {.LKVisionAssignmentModel = model}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' After loading, the refresh positions the current record on the last item.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        ' The caller gets a new ServerReplyContext rather than the server's own reply.
        Return New ServerReplyContext
    End Function
#End Region 'Proxy functions

End Class
