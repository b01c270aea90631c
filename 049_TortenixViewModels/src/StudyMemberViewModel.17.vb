' Sends a study member's edits to the server and fills the lookup lists its views bind to.
' UpdateLKData runs after the item model has been saved. It reads the item model's added/modified
' or deleted flag and sends an update or a delete through the StudyMemberProxy the caller passes
' in. LoadLookups fetches the study, leave reason, bursary and VAT code lookups one after another.
' It wraps each returned model in a lookup view model and raises change notifications so bound
' display names refresh. LoadListLookups fetches contact tags on demand and keeps them once a
' fetch succeeds.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Methods"

    'Do you want to sync aka push to server. This is after the ItemModel has been sync via New/Apply Changes
    Public Async Function UpdateLKData(ByVal StudyMemberProxy As StudyMemberProxy) As Task

        ' Added or modified is checked first, so WasDeleted is looked at only when that flag is
        ' off. If neither flag is set, nothing is sent and the task completes without calling the
        ' proxy.
        If Me.ItemModel.WasAddedOrModified Then
            'Lets create a dummay Model for Receiving Data on the other end.
            Dim syncModels As New syncStudyMemberModel
            'Populate Sync Model before sending
            With syncModels
                ' Each field is copied by hand from this view model. A new study member property
                ' reaches the server only if it is also added to this block.
                .StudyMember = Me.StudyMember
                .Study = Me.Study
                .PupilID = Me.PupilID
                .Debtor = Me.Debtor
                .ApplicationRef = Me.ApplicationRef
                .Status = Me.Status
                .AuditionApplicant = Me.AuditionApplicant
                .Notes = Me.Notes
                .LeaveRequestDate = Me.LeaveRequestDate
                .LeaveRequestInfo = Me.LeaveRequestInfo
                .LeaveReason = Me.LeaveReason
                .LeaveReasonInfo = Me.LeaveReasonInfo
                .FinishDate = Me.FinishDate
                .InvoiceTransID = Me.InvoiceTransID
                .Bursary1 = Me.Bursary1
                .Bursary2 = Me.Bursary2
                .VATCode = Me.VATCode
                .VATRate = Me.VATRate
                .OfferDate = Me.OfferDate
                .InviteDate = Me.InviteDate
                .AcceptDate = Me.AcceptDate
                .OfferInfo = Me.OfferInfo
                .ChangeRequestDate = Me.ChangeRequestDate
                .ChangeRequestInfo = Me.ChangeRequestInfo
                .PreviousStudyMember = Me.PreviousStudyMember
                .Tags = Me.Tags
            End With

            ' The call is awaited, so a caller awaiting UpdateLKData continues only after the
            ' proxy call returns.
            Await StudyMemberProxy.UpdateStudyMemberToSyncAsync(True, syncModels, False)

        ElseIf Me.ItemModel.WasDeleted Then

            ' A delete sends only the StudyMember value, not a populated sync model.
            Await StudyMemberProxy.DeleteStudyMemberToSyncAsync(True, Me.StudyMember, False)

        End If

    End Function


    '######################################################################################
    '# Lookups
    '######################################################################################

#Region "Main Lookups"

    ''' <summary>
    ''' The four lookups load in sequence, and a failure in one does not stop the others. Each
    ''' failure shows its own error message, empties that list and makes the method return False.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Dim _Loaded As Boolean = True
        ' The flag is set before any await. A second call made while the first is still loading
        ' therefore skips the block and returns True, even though the lists may not be filled yet.
        If Me.LookupsLoaded = False Then
            'This can be call from multiple Views.
            Me.LookupsLoaded = True


            Dim _StudyProxy As New StudyProxy
            ' Without ConfigureAwait the rest of this method, including the property
            ' assignments and change notifications, resumes on the caller's synchronization
            ' context.
            Dim _rcStudy As ServerLKModelListReplyContext(Of LKStudyModel) = Await _StudyProxy.StudyLookupAsync("", False)
            Dim _VMStudyList As New List(Of LKStudyViewModel)
            ' On success, every server model is wrapped in a new view model in the order of
            ' ModelList. An empty reply still counts as success and leaves StudyLK empty.
            If _rcStudy.Success Then
                For Each _LKStudy As LKStudyModel In _rcStudy.ModelList
                    Dim _VMLKStudy As New LKStudyViewModel
                    _VMLKStudy.LKStudyModel = _LKStudy
                    _VMStudyList.Add(_VMLKStudy)
                Next

                Me.StudyLK = _VMStudyList
            Else
                ' On failure, an empty list replaces any earlier one, so bound views show no
                ' leftover items.
                Me.StudyLK = New List(Of LKStudyViewModel) 'Clear it
                _Loaded = False
                BaseViewModel.DisplayErrorMessage("Error Loading Study Lookup", _rcStudy.ErrorContext.ToString)
            End If

            ' These notifications are raised whether the load succeeded or failed, so views rebind
            ' to either the new list or the emptied one.
            Me.RaisePropertyChanged("AvailableStudyLK")
            Me.RaisePropertyChanged("Study_DisplayName")

            Me.RaisePropertyChanged("Study_DisplayName")

            Dim _LeaveReasonProxy As New LeaveReasonProxy
            Dim _rcLK As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await _LeaveReasonProxy.LeaveReasonLookupAsync("", False)
            Dim _VMLKList As New List(Of LKLeaveReasonViewModel)
            If _rcLK.Success Then
                For Each _LKLeaveReason As LKLeaveReasonModel In _rcLK.ModelList
                    Dim _VMLKLeaveReason As New LKLeaveReasonViewModel
                    _VMLKLeaveReason.LKLeaveReasonModel = _LKLeaveReason
                    _VMLKList.Add(_VMLKLeaveReason)
                Next

                Me.LeaveReasonLK = _VMLKList
            Else
                ' The same pattern as the study lookup applies here: the list is emptied, the
                ' result is marked failed and loading moves on to bursaries.
                Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel) 'Clear it
                _Loaded = False
                BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", _rcLK.ErrorContext.ToString)
            End If

            Me.RaisePropertyChanged("AvailableLeaveReasonLK")
            Me.RaisePropertyChanged("LeaveReason_DisplayName")

            Me.RaisePropertyChanged("LeaveReason_DisplayName")

            Dim _BursaryProxy As New BursaryProxy
            Dim _rcBursary As ServerLKModelListReplyContext(Of LKBursaryModel) = Await _BursaryProxy.BursaryLookupAsync("", False)
            Dim _VMBursaryList As New List(Of LKBursaryViewModel)
            If _rcBursary.Success Then
                For Each _LKBursary As LKBursaryModel In _rcBursary.ModelList
                    Dim _VMLKBursary As New LKBursaryViewModel
                    _VMLKBursary.LKBursaryModel = _LKBursary
                    _VMBursaryList.Add(_VMLKBursary)
                Next

                Me.BursaryLK = _VMBursaryList
            Else
                Me.BursaryLK = New List(Of LKBursaryViewModel) 'Clear it
                _Loaded = False
                BaseViewModel.DisplayErrorMessage("Error Loading Bursary Lookup", _rcBursary.ErrorContext.ToString)
            End If

            ' One bursary lookup serves both bursary fields, so the Bursary1 and Bursary2 display
            ' names are notified along with the general one.
            Me.RaisePropertyChanged("AvailableBursaryLK")
            Me.RaisePropertyChanged("Bursary_DisplayName")
            Me.RaisePropertyChanged("Bursary1_DisplayName")
            Me.RaisePropertyChanged("Bursary2_DisplayName")

            Dim _ProxyVATCode As New VATCodeProxy
            Dim _rcVATCode As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await _ProxyVATCode.VATCodeLookupAsync("", False)
            Dim _VMVATCodeList As New List(Of LKVATCodeViewModel)
            If _rcVATCode.Success Then
                For Each _LKVATCode As LKVATCodeModel In _rcVATCode.ModelList
                    Dim _VMLKVATCode As New LKVATCodeViewModel
                    _VMLKVATCode.LKVATCodeModel = _LKVATCode
                    _VMVATCodeList.Add(_VMLKVATCode)
                Next

                Me.VATCodeLK = _VMVATCodeList
            Else
                ' If the VAT code lookup fails after the others succeeded, _Loaded is still False,
                ' so the whole set counts as not loaded.
                Me.VATCodeLK = New List(Of LKVATCodeViewModel) 'Clear it
                _Loaded = False
                BaseViewModel.DisplayErrorMessage("Error Loading VATCode Lookup", _rcVATCode.ErrorContext.ToString)
            End If

            Me.RaisePropertyChanged("AvailableVATCodeLK")
            Me.RaisePropertyChanged("VATCode_DisplayName")

            Me.RaisePropertyChanged("VATCode_DisplayName")
            ' Clearing the flag lets the next call retry every lookup, including those that
            ' succeeded. For example, if only the VAT codes failed, the next call fetches studies,
            ' leave reasons and bursaries again too.
            If Not _Loaded Then Me.LookupsLoaded = False
        End If

        ' This returns False when a lookup failed, and True when they loaded or were already loaded.
        Return _Loaded
    End Function

    ''' <summary>
    ''' Only the ContactTag case is handled. Any other enum value falls through the Select and the
    ''' method returns without doing anything.
    ''' </summary>
    Public Async Function LoadListLookups(ByVal ListLookup As vmStudyMemberListLookupEnum) As Task
        Select Case ListLookup
            Case vmStudyMemberListLookupEnum.ContactTag
                ' Tags load only while ContactTagLK is Nothing. A failed load leaves it Nothing,
                ' so the next call tries again.
                If Me.ContactTagLK Is Nothing Then
                    Dim _ContactTagProxy As New ContactTagProxy
                    Dim _rcLK As ServerLKModelListReplyContext(Of LKContactTagModel) = Await _ContactTagProxy.ContactTagLookupAsync("", False)
                    If _rcLK.Success Then
                        ' The list is created only after a successful reply. It is filled in
                        ' place, and a single ContactTagLK notification follows once it is
                        ' complete.
                        Me.ContactTagLK = New List(Of LKContactTagViewModel)
                        For Each _LKSyncType As LKContactTagModel In _rcLK.ModelList
                            Dim _VMLKSyncType As New LKContactTagViewModel
                            _VMLKSyncType.LKContactTagModel = _LKSyncType
                            Me.ContactTagLK.Add(_VMLKSyncType)
                        Next
                        Me.RaisePropertyChanged("ContactTagLK")
                    Else
                        ' On failure, the error goes through the shared BaseViewModel message and
                        ' no change notification is raised.
                        BaseViewModel.DisplayErrorMessage("Error Loading ContactTag Lookup", _rcLK.ErrorContext.ToString)
                    End If


                End If
        End Select
    End Function


#End Region

#End Region

End Class
