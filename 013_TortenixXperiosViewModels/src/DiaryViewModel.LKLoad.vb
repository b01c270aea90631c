Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' How DiaryViewModel's LK*Load puts a lookup list into an entry: Create makes the lookup view
''' model of the entry's own row from the list's row.
''' </summary>
Public Enum MOSParaMode
    Create
End Enum

' The lookup lists that DiaryViewModel's Ensure*LKLoadedAsync (DiaryViewModel.32) read once: each
' Get*LKAsync reads the rows an entry chooses from through 039's proxies, and each LK*Load puts
' the entry's own row into its *_*LK lookup and marks the list read.
Partial Public Class DiaryViewModel

    Public Property OriginalDiaryID_DiaryLKLoaded As Boolean
    Public Property EventDelegate_EventDelegateLKLoaded As Boolean
    Public Property GroupMemberID_GroupMemberLKLoaded As Boolean
    Public Property SchoolID_SchoolLKLoaded As Boolean
    Public Property TuitionApplicant_TuitionApplicantLKLoaded As Boolean
    Public Property VenueRoom_VenueRoomLKLoaded As Boolean

    ''' <summary>
    ''' The start of the entry this one stands for (a make-up's original), as its lookup holds it;
    ''' Nothing until that lookup is held.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryStartDateTime As Date?
        Get
            Return m_OriginalDiaryID_DiaryLK?.LKDiaryModel?.StartDateTime
        End Get
    End Property

    Public ReadOnly Property OriginalDiarySessionNo As Integer?
        Get
            Return m_OriginalDiaryID_DiaryLK?.LKDiaryModel?.SessionNo
        End Get
    End Property

    ''' <summary>
    ''' The pupil activity (tuition application) the entry belongs to: the entry's TuitionApplicant.
    ''' </summary>
    Public ReadOnly Property PupilActivityID As Guid?
        Get
            Return TuitionApplicant
        End Get
    End Property

    ''' <summary>
    ''' The pupil activity's entries of the plan type, narrowed to the original entry's start and
    ''' session number where they are known.
    ''' </summary>
    Public Shared Async Function GetOriginalDiaryLKAsync(StartDateTime As Date?, SessionNo As Integer?, ActivityPlanType As String, PupilActivityID As Guid?) As Task(Of ServerLKModelReplyContext(Of LKDiaryModel))
        If PupilActivityID Is Nothing Then Return New ServerLKModelReplyContext(Of LKDiaryModel) With {.ItemCollection = New SortedList(Of String, LKDiaryModel)}
        Using Proxy As New DiaryProxy
            Return LKItemReply(Await Proxy.DiaryLookupByTuitionApplicantAsync(PupilActivityID.Value),
                               Function(x) x.ActivityPlanType = ActivityPlanType AndAlso (StartDateTime Is Nothing OrElse Nullable.Equals(x.StartDateTime, StartDateTime)) AndAlso
                                           (SessionNo Is Nothing OrElse x.SessionNo = SessionNo.Value))
        End Using
    End Function

    ''' <summary>
    ''' The delegates named on the owner's entries of the plan type at that start and session
    ''' number.
    ''' </summary>
    Public Shared Async Function GetEventDelegateLKAsync(StartDateTime As Date?, SessionNo As Integer, ActivityPlanType As String, Owner As Guid) As Task(Of ServerLKModelReplyContext(Of LKEventDelegateModel))
        Dim Delegates As New List(Of Guid)
        If StartDateTime IsNot Nothing Then
            Using Proxy As New DiaryProxy
                Dim Entries = Await Proxy.DiaryLookupByOwnerYearMonthAsync(Owner, StartDateTime.Value.Year, StartDateTime.Value.Month)
                If Not Entries.Success Then Return LKItemReply(Of LKEventDelegateModel)(Entries.ErrorContext)
                Delegates = Entries.ModelList.Where(Function(x) x.EventDelegate IsNot Nothing AndAlso x.SessionNo = SessionNo AndAlso x.ActivityPlanType = ActivityPlanType AndAlso
                                                                Nullable.Equals(x.StartDateTime, StartDateTime)).Select(Function(x) x.EventDelegate.Value).ToList
            End Using
        End If
        Using Proxy As New EventDelegateProxy
            Return LKItemReply(Await Proxy.EventDelegateLookupAsync(), Function(x) Delegates.Contains(x.ID))
        End Using
    End Function

    ''' <summary>
    ''' The group members named on the pupil activity's entries of the plan type.
    ''' </summary>
    Public Shared Async Function GetGroupMemberLKAsync(PupilActivityID As Guid?, ActivityPlanType As String) As Task(Of ServerLKModelReplyContext(Of LKGroupMemberModel))
        Dim Members As New List(Of Guid)
        If PupilActivityID IsNot Nothing Then
            Using Proxy As New DiaryProxy
                Dim Entries = Await Proxy.DiaryLookupByTuitionApplicantAsync(PupilActivityID.Value)
                If Not Entries.Success Then Return LKItemReply(Of LKGroupMemberModel)(Entries.ErrorContext)
                Members = Entries.ModelList.Where(Function(x) x.GroupMemberID IsNot Nothing AndAlso x.ActivityPlanType = ActivityPlanType).Select(Function(x) x.GroupMemberID.Value).ToList
            End Using
        End If
        Using Proxy As New GroupMemberProxy
            Return LKItemReply(Await Proxy.GroupMemberLookupAsync(), Function(x) Members.Contains(x.ID))
        End Using
    End Function

    Public Shared Async Function GetSchoolLKAsync() As Task(Of ServerLKModelReplyContext(Of LKSchoolModel))
        Using Proxy As New SchoolProxy
            Return LKItemReply(Await Proxy.SchoolLookupAsync(), Function(x) True)
        End Using
    End Function

    Public Shared Async Function GetTuitionApplicantLKAsync() As Task(Of ServerLKModelReplyContext(Of LKTuitionApplicantModel))
        Using Proxy As New TuitionApplicantProxy
            Return LKItemReply(Await Proxy.TuitionApplicantLookupAsync(), Function(x) True)
        End Using
    End Function

    Public Shared Async Function GetVenueRoomLKAsync() As Task(Of ServerLKModelReplyContext(Of LKVenueRoomModel))
        Using Proxy As New VenueRoomProxy
            Return LKItemReply(Await Proxy.VenueRoomLookupAsync(), Function(x) True)
        End Using
    End Function

    ''' <summary>
    ''' A lookup list's reply as one lookup reply: the rows Keep passes, keyed by ID, in
    ''' ItemCollection; a failed list passes its error on.
    ''' </summary>
    Private Shared Function LKItemReply(Of T As ILKRowBaseModel)(Reply As ServerLKModelListReplyContext(Of T), Keep As Func(Of T, Boolean)) As ServerLKModelReplyContext(Of T)
        If Not Reply.Success Then Return LKItemReply(Of T)(Reply.ErrorContext)
        Dim Result As New ServerLKModelReplyContext(Of T) With {.ItemCollection = New SortedList(Of String, T)}
        For Each Row In Reply.ModelList.Where(Keep)
            Result.ItemCollection(Row.ID.ToString) = Row
        Next
        Return Result
    End Function

    Private Shared Function LKItemReply(Of T As ILKRowBaseModel)(ErrorContext As ErrorContext) As ServerLKModelReplyContext(Of T)
        Dim Result As New ServerLKModelReplyContext(Of T)
        Result.SetError(ErrorContext, "")
        Return Result
    End Function

    Public Shared Sub LKOriginalDiaryIDLoad(ViewModel As DiaryViewModel, Items As SortedList(Of String, LKDiaryModel), Mode As MOSParaMode)
        ViewModel.OriginalDiaryID_DiaryLKLoaded = True
        Dim Row As LKDiaryModel = Nothing
        If ViewModel.OriginalDiaryID IsNot Nothing AndAlso Items.TryGetValue(ViewModel.OriginalDiaryID.Value.ToString, Row) Then ViewModel.OriginalDiaryID_DiaryLK = New LKDiaryViewModel With {.LKDiaryModel = Row}
    End Sub

    Public Shared Sub LKEventDelegateIDLoad(ViewModel As DiaryViewModel, Items As SortedList(Of String, LKEventDelegateModel), Mode As MOSParaMode)
        ViewModel.EventDelegate_EventDelegateLKLoaded = True
        Dim Row As LKEventDelegateModel = Nothing
        If ViewModel.EventDelegate IsNot Nothing AndAlso Items.TryGetValue(ViewModel.EventDelegate.Value.ToString, Row) Then ViewModel.EventDelegate_EventDelegateLK = New LKEventDelegateViewModel With {.LKEventDelegateModel = Row}
    End Sub

    Public Shared Sub LKGroupMemberIDLoad(ViewModel As DiaryViewModel, Items As SortedList(Of String, LKGroupMemberModel), Mode As MOSParaMode)
        ViewModel.GroupMemberID_GroupMemberLKLoaded = True
        Dim Row As LKGroupMemberModel = Nothing
        If ViewModel.GroupMemberID IsNot Nothing AndAlso Items.TryGetValue(ViewModel.GroupMemberID.Value.ToString, Row) Then ViewModel.GroupMemberID_GroupMemberLK = New LKGroupMemberViewModel With {.LKGroupMemberModel = Row}
    End Sub

    Public Shared Sub LKSchoolIDLoad(ViewModel As DiaryViewModel, Items As SortedList(Of String, LKSchoolModel), Mode As MOSParaMode)
        ViewModel.SchoolID_SchoolLKLoaded = True
        Dim Row As LKSchoolModel = Nothing
        If ViewModel.SchoolID IsNot Nothing AndAlso Items.TryGetValue(ViewModel.SchoolID.Value.ToString, Row) Then ViewModel.SchoolID_SchoolLK = New LKSchoolViewModel With {.LKSchoolModel = Row}
    End Sub

    Public Shared Sub LKTuitionApplicantLoad(ViewModel As DiaryViewModel, Items As SortedList(Of String, LKTuitionApplicantModel), Mode As MOSParaMode)
        ViewModel.TuitionApplicant_TuitionApplicantLKLoaded = True
        Dim Row As LKTuitionApplicantModel = Nothing
        If ViewModel.TuitionApplicant IsNot Nothing AndAlso Items.TryGetValue(ViewModel.TuitionApplicant.Value.ToString, Row) Then ViewModel.TuitionApplicant_TuitionApplicantLK = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Row}
    End Sub

    Public Shared Sub LKVenueRoomLoad(ViewModel As DiaryViewModel, Items As SortedList(Of String, LKVenueRoomModel), Mode As MOSParaMode)
        ViewModel.VenueRoom_VenueRoomLKLoaded = True
        Dim Row As LKVenueRoomModel = Nothing
        If ViewModel.VenueRoom IsNot Nothing AndAlso Items.TryGetValue(ViewModel.VenueRoom.Value.ToString, Row) Then ViewModel.VenueRoom_VenueRoomLK = New LKVenueRoomViewModel With {.LKVenueRoomModel = Row}
    End Sub

End Class
