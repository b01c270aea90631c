' Loads server pick-lists for the study member collection and exposes them as lookup view models
' for binding. LoadLookups fetches study, leave reason, bursary and VAT code lookups in that
' order, each through its own proxy, and wraps every returned model in a matching view model.
' After each lookup it raises property-changed notifications so bound lists and display names
' refresh. The LookupsLoaded flag is the shared state that gates repeat loads, and the local
' result decides whether the flag is cleared again at the end. LoadListLookups is declared
' Shadows, so it runs only when called through this class's type rather than a base-class
' reference, and it loads the contact tag list on demand.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Lookups"

    ''' <summary>
    ''' Loads the study, leave reason, bursary and VAT code pick-lists once per instance. A failed
    ''' server lookup shows its error and returns False, so a later call loads them again.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Starts True so an already-loaded or dependency instance reports success; any failed
        ' lookup below sets it False, and it is the value returned.
        Dim _Loaded As Boolean = True
        If Not Me.LookupsLoaded Then

            ' Set before the first Await, so a call made while loading is still under way
            ' returns True at once without waiting.
            Me.LookupsLoaded = True

            'Only load lookups if not a dependancy view model
            If Me.IsDependancyViewModel = True Then Return True

            ' The four lookups are awaited one after another, so the total wait is the sum of four
            ' server round trips.
            Dim StudyProxy As New Tortenix.DataProxy.StudyProxy
            Dim StudyLookupReply As ServerLKModelListReplyContext(Of LKStudyModel) = Await StudyProxy.StudyLookupAsync("", False)

            ' The list is built locally and assigned to StudyLK only after the loop finishes, so
            ' the property is never set to a half-filled list.
            Dim _StudyLK As New List(Of LKStudyViewModel)
            If StudyLookupReply.Success Then
                For Each _StudyLKModel In StudyLookupReply.ModelList
                    Dim _StudyLKViewModel As New LKStudyViewModel
                    _StudyLKViewModel.LKStudyModel = _StudyLKModel
                    _StudyLK.Add(_StudyLKViewModel)
                Next
                Me.StudyLK = _StudyLK
            Else
                ' A failed lookup leaves an empty list rather than Nothing, so the bound
                ' pick-list is blank.
                Me.StudyLK = New List(Of LKStudyViewModel)
                ' A failure here does not stop the remaining lookups; they still load, and the
                ' combined outcome is settled only at the end.
                _Loaded = False
                DisplayErrorMessage("Error Loading Study Lookup", StudyLookupReply.ErrorContext.ToString)
            End If
            ' The notification is raised on both success and failure, so the bound list shows
            ' either the new items or the empty list.
            Me.RaisePropertyChanged("AvailableStudyLK")
            'Raise PropertyChanged to update display
            RaisePropertyChanged("Study_DisplayName")
            RaisePropertyChanged("Study_DisplayName")

            Dim LeaveReasonProxy As New LeaveReasonProxy
            Dim LeaveReasonLookupReply As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False)

            Dim _LeaveReasonLK As New List(Of LKLeaveReasonViewModel)
            If LeaveReasonLookupReply.Success Then
                For Each _LeaveReasonLKModel In LeaveReasonLookupReply.ModelList
                    Dim _LeaveReasonLKViewModel As New LKLeaveReasonViewModel
                    _LeaveReasonLKViewModel.LKLeaveReasonModel = _LeaveReasonLKModel
                    _LeaveReasonLK.Add(_LeaveReasonLKViewModel)
                Next
                Me.LeaveReasonLK = _LeaveReasonLK
            Else
                Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                _Loaded = False
                DisplayErrorMessage("Error Loading LeaveReason Lookup", LeaveReasonLookupReply.ErrorContext.ToString)
            End If
            Me.RaisePropertyChanged("AvailableLeaveReasonLK")
            'Raise PropertyChanged to update display
            RaisePropertyChanged("LeaveReason_DisplayName")
            RaisePropertyChanged("LeaveReason_DisplayName")

            Dim BursaryProxy As New BursaryProxy
            Dim BursaryLookupReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupAsync("", False)

            Dim _BursaryLK As New List(Of LKBursaryViewModel)
            If BursaryLookupReply.Success Then
                For Each _BursaryLKModel In BursaryLookupReply.ModelList
                    Dim _BursaryLKViewModel As New LKBursaryViewModel
                    _BursaryLKViewModel.LKBursaryModel = _BursaryLKModel
                    _BursaryLK.Add(_BursaryLKViewModel)
                Next
                Me.BursaryLK = _BursaryLK
            Else
                Me.BursaryLK = New List(Of LKBursaryViewModel)
                _Loaded = False
                DisplayErrorMessage("Error Loading Bursary Lookup", BursaryLookupReply.ErrorContext.ToString)
            End If
            Me.RaisePropertyChanged("AvailableBursaryLK")
            'Raise PropertyChanged to update display
            RaisePropertyChanged("Bursary_DisplayName")
            ' The bursary list feeds three display names, including two numbered ones, so each is
            ' notified after the list changes.
            RaisePropertyChanged("Bursary1_DisplayName")
            RaisePropertyChanged("Bursary2_DisplayName")

            Dim VATCodeProxy As New VATCodeProxy
            Dim VATCodeLookupReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("", False)

            Dim _VATCodeLK As New List(Of LKVATCodeViewModel)
            If VATCodeLookupReply.Success Then
                For Each _VATCodeLKModel In VATCodeLookupReply.ModelList
                    Dim _VATCodeLKViewModel As New LKVATCodeViewModel
                    _VATCodeLKViewModel.LKVATCodeModel = _VATCodeLKModel
                    _VATCodeLK.Add(_VATCodeLKViewModel)
                Next
                Me.VATCodeLK = _VATCodeLK
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                _Loaded = False
                DisplayErrorMessage("Error Loading VATCode Lookup", VATCodeLookupReply.ErrorContext.ToString)
            End If
            Me.RaisePropertyChanged("AvailableVATCodeLK")
            'Raise PropertyChanged to update display
            RaisePropertyChanged("VATCode_DisplayName")
            RaisePropertyChanged("VATCode_DisplayName")
            ' For example, if study, bursary and VAT code succeed but leave reason fails, the flag
            ' is cleared here and False is returned, so the next call fetches all four lookups
            ' again, including the three that succeeded.
            If Not _Loaded Then Me.LookupsLoaded = False

        End If
        ' When the flag was already set, this returns True without loading anything, even while an
        ' earlier call is still awaiting its lookups.
        Return _Loaded

    End Function

    ''' <summary>
    ''' Load the additional list lookups associated with the items in this view model
    ''' </summary>
    public  Shadows Async Function LoadListLookups(ByVal ListLookup As vmStudyMemberListLookupEnum) As Task
        ' An enum value with no matching case falls through, and the method completes without
        ' loading anything.
        Select Case ListLookup
            Case vmStudyMemberListLookupEnum.ContactTag
                ' Nothing marks a list that has not been loaded; once assigned, even to an empty
                ' list, later calls skip the server request.
                If Me.ContactTagLK Is Nothing Then
                    Dim ContactTagProxy As New ContactTagProxy
                    Dim ContactTagLookupReply As ServerLKModelListReplyContext(Of LKContactTagModel) = Await ContactTagProxy.ContactTagLookupAsync("", False)
                    'Process reply and update display
                    TrapServerReplyError:
                    ' On failure ContactTagLK stays Nothing, so the next call for this lookup
                    ' retries the server request.
                    If Not ContactTagLookupReply.Success Then
                        DisplayErrorMessage("Error Loading ContactTag Lookup", ContactTagLookupReply.ErrorContext.ToString)
                    Else
                        ' The new list is assigned first and filled in place; the ContactTagLK
                        ' notification is raised only after every model has been wrapped.
                        Me.ContactTagLK = New List(Of LKContactTagViewModel)
                        For Each _ContactTagLKModel As LKContactTagModel In ContactTagLookupReply.ModelList
                            Dim _ContactTagLKViewModel As New LKContactTagViewModel
                            _ContactTagLKViewModel.LKContactTagModel = _ContactTagLKModel
                            Me.ContactTagLK.Add(_ContactTagLKViewModel)
                        Next
                        'Raise PropertyChanged to update display
                        RaisePropertyChanged("ContactTagLK")
                    End If
                End If

        End Select
    End Function

#End Region

End Class
