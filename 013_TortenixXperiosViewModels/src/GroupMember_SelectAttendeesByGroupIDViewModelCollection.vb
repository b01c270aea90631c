' Supplies a list view model of group attendees, loaded for one group and academic year, together
' with a caption for each of the list's columns. GetItemsAsync asks GroupMemberProxy for the
' attendee models, then hands the reply to LoadListAsync, which wraps each model in a
' GroupMember_SelectAttendeesByGroupIDViewModel and awaits its data load before notifying that
' VmList changed. Each *_ColLabel property first asks UserGetLabelDsc for a label under its key
' and falls back to XperiosLanguage with a built-in English default. The constructor chosen
' decides whether the list stands alone or hangs under a root and parent view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Public Class GroupMember_SelectAttendeesByGroupIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_SelectAttendeesByGroupIDViewModel)

    ''' <summary>
    ''' Used when the list is the top-level view model, so no root or parent is set here, and
    ''' IsDependancyViewModel is cleared before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New()
        ' This contructor is needed as the list is the root view model
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Used when the list sits inside another view model: the root and parent are stored and
    ''' ComplexViewModel is cleared before InitialiseViewModel runs, so they are already in place
    ''' when it does.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel

        ComplexViewModel = False
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Wraps one model in a new item view model built with this collection as owner and True as its
    ''' second argument, and returns it. Unlike the items created in LoadListAsync, this item does
    ''' not have InitialiseDataloadAsync awaited here, and no property change for VmList is raised.
    ''' </summary>
    Public Overloads Function Add(ByVal GroupMember_SelectAttendeesByGroupIDModel As Tortenix.Xperios.Models.GroupMember_SelectAttendeesByGroupIDModel) As GroupMember_SelectAttendeesByGroupIDViewModel

        Dim ListItem As New GroupMember_SelectAttendeesByGroupIDViewModel(Me, True) With {.ItemModel = GroupMember_SelectAttendeesByGroupIDModel}

        Return ListItem

    End Function

    ''' <summary>
    ''' Every caption below follows the same two-step rule: if UserGetLabelDsc returns True, the
    ''' text it leaves in LabelDsc is used; otherwise XperiosLanguage looks up the same key with the
    ''' given default. For example, when no user label exists for "Adult", the caption is the
    ''' language string for "Adult", or "Adult" itself as the default.
    ''' </summary>
    Public ReadOnly Property Adult_ColLabel As String
        Get

            ' Starts empty so a string is always returned, even if neither lookup supplies text.
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Adult", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Adult", "Adult")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1ContactID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ContactID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1ContactID", "Contact 1 Contact ID")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1Email_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1Email", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1 Email")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1FirstName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1FirstName", "Contact 1 First Name")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1LastName_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1LastName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1LastName", "Contact 1 Last Name")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1Mobile_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1Mobile", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1Mobile", "Contact 1 Mobile")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1RelationshipType_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1RelationshipType", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact1ZendevioID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ZendevioID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact1ZendevioID", "Contact 1 Zendevio ID")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact2ContactID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2ContactID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact2ContactID", "Contact 2 Contact ID")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact2Email_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2Email", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact2Email", "Contact 2 Email")

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' The key and the default text are the same words, written once with spaces between them.
    ''' </summary>
    Public ReadOnly Property Contact2IncludeInCorrespondence_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2IncludeInCorrespondence", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact2Mobile_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2Mobile", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact2Mobile", "Contact 2 Mobile")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Contact2ZendevioID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2ZendevioID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Contact2ZendevioID", "Contact 2 Zendevio ID")

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Email here is the plain key, separate from the Contact1Email, Contact2Email and PupilEmail
    ''' captions, which each have their own key.
    ''' </summary>
    Public ReadOnly Property Email_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Email", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property FinishDate_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FinishDate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property FirstName_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("GroupMemberID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property LeaveReason_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LeaveReason", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property MemberNo_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MemberNo", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("MemberNo", "Member No")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Notes_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Notes", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Part_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Part", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Part", "Part")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property PupilEmail_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilEmail", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilEmail", "Pupil Email")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property PupilMobile_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilMobile", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilMobile", "Pupil Mobile")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property PupilZendevioID_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilZendevioID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilZendevioID", "Pupil Zendevio ID")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property StartDate_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Status_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Status", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Here the key ends in Dsc but the default caption is just "Subject", so a missing translation
    ''' shows "Subject".
    ''' </summary>
    Public ReadOnly Property SubjectDsc_ColLabel As String
        Get

            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubjectDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Fetches the attendees of GroupID for AcademicYear and loads them into this list, then
    ''' returns the raw server reply so the caller can check Success or read the models. With
    ''' ClearList left False, entries already in VmList are not cleared first.
    ''' </summary>
    Public Async Function GetItemsAsync(GroupID As Guid, AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.GroupMember_SelectAttendeesByGroupIDModel))

        ' A new proxy is built for each call, using this view model's UseMaster setting and False
        ' for its second argument.
        Dim ServerReply = Await New Xperios.DataProxy.GroupMemberProxy(UseMaster, False).SelectAttendeesByGroupIDAsync(GroupID, AcademicYear)

        ' The load is awaited before returning, so a caller that awaits this method sees the list
        ' already filled and refreshed.
        Await LoadListAsync(ServerReply, ClearList)

        Return ServerReply

    End Function

    ''' <summary>
    ''' Turns a server reply into list items. A failed reply leaves VmList untouched, so the
    ''' existing entries stay and ClearList is ignored, but the collection is still refreshed at the
    ''' end.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Xperios.Models.GroupMember_SelectAttendeesByGroupIDModel), ClearList As Boolean) As Task

        If ServerReply.Success Then

            ' Clearing happens only after Success is confirmed, so a failed fetch never empties a
            ' list that had data.
            If ClearList Then VmList.Clear()

            For Each ListItem In ServerReply.ModelList

                ' Each item's data load is awaited in turn, so the items are handled one at a
                ' time, in the order the server sent them. The next item does not start loading
                ' until the previous one has finished.
                Await New GroupMember_SelectAttendeesByGroupIDViewModel(Me, True) With {.ItemModel = ListItem}.InitialiseDataloadAsync

            Next

            ' Raised once after the whole loop instead of once per item, so bound views update a
            ' single time for the full batch.
            RaisePropertyChanged(NameOf(VmList))

        End If

        ' Runs whether the fetch succeeded or failed. SetCurrentRecordEnum.Skip is passed, so the
        ' refresh is not asked to set a current record.
        RefreshCollectionList(SetCurrentRecordEnum.Skip)

    End Function

End Class
