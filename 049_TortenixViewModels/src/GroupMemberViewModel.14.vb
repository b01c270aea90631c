' Loads the lookup data a group member view model binds to, fetching each lookup from its server
' proxy and wrapping every returned model in a matching lookup view model. LoadLookups fetches the
' group, subject, leave reason and form lookups one after another, stores each list and raises
' change notifications for the bound lists and display names. LoadListLookups loads the contact
' tag list on demand. EnsurePupilID_PupilLKLoaded fetches the single pupil lookup item whenever
' the cached one is missing or no longer matches PupilID. The LookupsLoaded flag, the lookup lists
' and the cached pupil item are the state these methods share.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Models

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Once a full load has succeeded, later calls return at once and do not contact the server
        ' again.
        If (Me.LookupsLoaded) Then Return True
        ' The flag is set before the first await, so a call made while loading is still under way
        ' returns True with lists not yet filled. A failed load clears the flag so it can be retried.
        Me.LookupsLoaded = True

        'Load locally used LookupModels
        'Group LK
        Dim GroupProxy As New Tortenix.DataProxy.GroupProxy()
        ' The rest of this method, including the RaisePropertyChanged calls, resumes on the
        ' caller's synchronization context.
        Dim GroupReplyContext As ServerLKModelListReplyContext(Of LKGroupModel) = Await GroupProxy.GroupLookupAsync("", False)
        ' The list is built locally and assigned only after every item is wrapped, so the property
        ' never holds a partly filled list.
        Dim GroupLK As New List(Of LKGroupViewModel)()

        If GroupReplyContext.Success Then
            ' Each server model becomes exactly one wrapper, in server order, and an empty
            ' ModelList simply gives an empty list with no error.
            For Each M As LKGroupModel In GroupReplyContext.ModelList
                Dim VM As New LKGroupViewModel()
                VM.LKGroupModel = M
                GroupLK.Add(VM)
            Next
            Me.GroupLK = GroupLK
        Else
            ' On failure the list is left empty rather than Nothing, and the error is shown.
            Me.GroupLK = New List(Of LKGroupViewModel)()
            DisplayErrorMessage("Error Loading Group Lookup", GroupReplyContext.ErrorContext.ToString())
            ' A failure only clears the flag and does not stop the method. For example, if the
            ' group lookup fails, the subject, leave reason and form lookups still load, and the
            ' method returns False.
            Me.LookupsLoaded = False
        End If
        ' Notifications are raised on success and on failure, so bound controls refresh to either
        ' the new items or the empty list.
        Me.RaisePropertyChanged("AvailableGroupLK")
        Me.RaisePropertyChanged("Group_DisplayName")
        Me.RaisePropertyChanged("GroupID_DisplayName")

        'Subject LK
        Dim SubjectProxy As New Tortenix.DataProxy.SubjectProxy()
        ' The four lookups are awaited one at a time rather than concurrently, so the total wait
        ' is the sum of all four server calls.
        Dim SubjectReplyContext As ServerLKModelListReplyContext(Of LKSubjectModel) = Await SubjectProxy.SubjectLookupAsync("", False)
        Dim SubjectLK As New List(Of LKSubjectViewModel)()

        If SubjectReplyContext.Success Then
            For Each M As LKSubjectModel In SubjectReplyContext.ModelList
                Dim VM As New LKSubjectViewModel()
                VM.LKSubjectModel = M
                SubjectLK.Add(VM)
            Next
            Me.SubjectLK = SubjectLK
        Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)()
            DisplayErrorMessage("Error Loading Subject Lookup", SubjectReplyContext.ErrorContext.ToString())
            Me.LookupsLoaded = False
        End If
        Me.RaisePropertyChanged("AvailableSubjectLK")
        Me.RaisePropertyChanged("Subject_DisplayName")
        Me.RaisePropertyChanged("Subject_DisplayName")

        'LeaveReason LK
        Dim LeaveReasonProxy As New Tortenix.DataProxy.LeaveReasonProxy()
        Dim LeaveReasonReplyContext As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False)
        Dim LeaveReasonLK As New List(Of LKLeaveReasonViewModel)()

        If LeaveReasonReplyContext.Success Then
            For Each M As LKLeaveReasonModel In LeaveReasonReplyContext.ModelList
                Dim VM As New LKLeaveReasonViewModel()
                VM.LKLeaveReasonModel = M
                LeaveReasonLK.Add(VM)
            Next
            Me.LeaveReasonLK = LeaveReasonLK
        Else
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)()
            DisplayErrorMessage("Error Loading LeaveReason Lookup", LeaveReasonReplyContext.ErrorContext.ToString())
            Me.LookupsLoaded = False
        End If
        Me.RaisePropertyChanged("AvailableLeaveReasonLK")
        Me.RaisePropertyChanged("LeaveReason_DisplayName")
        Me.RaisePropertyChanged("LeaveReason_DisplayName")

        'TortenixForm LK
        Dim TortenixFormProxy As New Tortenix.DataProxy.TortenixFormProxy()
        Dim TortenixFormReplyContext As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False)
        Dim TortenixFormLK As New List(Of LKTortenixFormViewModel)()

        If TortenixFormReplyContext.Success Then
            For Each M As LKTortenixFormModel In TortenixFormReplyContext.ModelList
                Dim VM As New LKTortenixFormViewModel()
                VM.LKTortenixFormModel = M
                TortenixFormLK.Add(VM)
            Next
            Me.TortenixFormLK = TortenixFormLK
        Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)()
            DisplayErrorMessage("Error Loading TortenixForm Lookup", TortenixFormReplyContext.ErrorContext.ToString())
            Me.LookupsLoaded = False
        End If
        Me.RaisePropertyChanged("AvailableTortenixFormLK")
        Me.RaisePropertyChanged("TortenixForm_DisplayName")
        ' The form lookup also raises a notification for AdditionalInformationForm_DisplayName, so
        ' a binding on that name is refreshed along with TortenixForm_DisplayName.
        Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")


        ' Returns False when any of the four lookups failed.
        Return Me.LookupsLoaded
    End Function


    ''' <summary>
    ''' Loads the requested list lookup on demand. Only ContactTag is handled, and other
    ''' values do nothing.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As GroupMemberViewModelCollection.VMGroupMemberListLookupEnum) As Task
        Select Case ListLookup
            Case GroupMemberViewModelCollection.VMGroupMemberListLookupEnum.ContactTag
                ' This Nothing check is the only guard. A failed load leaves ContactTagLK as
                ' Nothing, so the next call tries again, while a successful load is not repeated,
                ' even if it returned no items.
                If Me.ContactTagLK Is Nothing Then
                    'Load ContactTagLookup but only if not previously loaded
                    Dim ep As New Tortenix.DataProxy.ContactTagProxy()
                    Dim rc As ServerLKModelListReplyContext(Of LKContactTagModel) = Await ep.ContactTagLookupAsync("", False)
                    If (rc.Success = False) Then
                        DisplayErrorMessage("Error Loading ContactTag Lookup", rc.ErrorContext.ToString())
                        ' Leaving the Select skips the assignment and the notification, so nothing
                        ' bound to ContactTagLK changes.
                        Exit Select
                    End If

                    Dim ContactTagLK As New List(Of LKContactTagViewModel)()
                    For Each M As LKContactTagModel In rc.ModelList
                        Dim VM As New LKContactTagViewModel()
                        VM.LKContactTagModel = M
                        ContactTagLK.Add(VM)
                    Next
                    Me.ContactTagLK = ContactTagLK
                    ' The notification uses the property's own name, unlike LoadLookups, which
                    ' also notifies Available and display-name properties.
                    Me.RaisePropertyChanged("ContactTagLK")
                End If
        End Select
    End Function


    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' The cached item is kept only while its ID equals PupilID. For example, a cached item
        ' with ID 7 is reloaded once PupilID changes to 9.
        If (Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID) Then
            Dim e As New Tortenix.DataProxy.PupilProxy()
            Dim rc As ServerLKModelReplyContext(Of LKPupilModel) = Await e.PupilLookupItemAsync(Me.PupilID, False)
            If (rc.Success = False) Then
                ' On failure the previous cached item, which may be stale, is left in place, no
                ' notifications are raised, and the next call retries.
                Me.DisplayErrorMessage("Lookup Pupil", rc.ErrorContext, Nothing)
                Exit Function
            End If

            ' A new wrapper replaces the cached one rather than updating it in place, and then
            ' both pupil property names are notified before LookupPopulated is called.
            Me.m_PupilID_PupilLK = New LKPupilViewModel()
            Me.m_PupilID_PupilLK.LKPupilModel = rc.Model
            Me.RaisePropertyChanged("PupilID_PupilLK")
            Me.RaisePropertyChanged("PupilID_DisplayName")
            Me.LookupPopulated("PupilID_PupilLK")
        End If
    End Function

End Class
