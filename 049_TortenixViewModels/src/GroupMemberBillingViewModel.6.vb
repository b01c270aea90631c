' Saves one group member billing record and loads the lookup lists its editor binds to. Save runs
' a fixed chain: OKToSave validation, the BeforeUpdateUserCode hook, the proxy update, then the
' AfterUpdateUserCode hook. On success it clears Modified and hands the same proxy to
' UpdateLKData, which pushes a sync record for the saved or deleted item. LoadLookups fills the
' group member, academic year, bursary and remission lists once per instance, then raises change
' notifications so bound properties re-read them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class GroupMemberBillingViewModel
    Inherits ListModifyItemBaseViewModel


#Region " Save Data to the server"
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage returns a ServerReplyContext, and the first one with Success False is
        ' returned unchanged, so no later stage runs.
        Dim _serverReply As ServerReplyContext = Nothing

        _serverReply = Me.OKToSave()
        If (_serverReply.Success = False) Then
            Return _serverReply
        End If

        ' The hook runs only after validation has passed.
        _serverReply = Await Me.BeforeUpdateUserCode()

        If (_serverReply.Success = False) Then
            Return _serverReply
        End If

        'Get a DB proxy
        Dim _proxy As New GroupMemberBillingProxy

        'Update this GroupMemberBilling - the DB proxy decides whether to add Or modify
        'based upon the [ID] field
        _serverReply = Await _proxy.UpdateGroupMemberBillingAsync(Me.ItemModel, False)

        'If that went OK, call the "after update" function
        If (_serverReply.Success = True) Then
            ' This reply replaces the proxy's reply, so a failing after-hook leaves Modified True
            ' and skips the sync step even though the record was written.
            _serverReply = Await Me.AfterUpdateUserCode()
        End If

        'Update superclass properties as required...
        If (_serverReply.Success = True) Then
            ' Modified is cleared only when both the update and the after-hook succeeded.
            Me.Modified = False
            ' The proxy used for the update is reused for the sync call; since UpdateLKData
            ' returns no reply, the caller still gets the reply from the after-hook.
            Await Me.UpdateLKData(_proxy)
        End If

        'Return the reply context to the caller
        Return _serverReply

    End Function


    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        'Have we already done this?
        If (Me.LookupsLoaded = True) Then
            ' Lookups load once per instance; later calls return at once without refreshing.
            Return True
        End If

        ' The flag is set before any await, so a second call made while loading is still in
        ' progress returns True before the lists are filled.
        Me.LookupsLoaded = True

        Dim _groupMemberProxy As New GroupMemberProxy
        ' ConfigureAwait(False) lets the rest of the method, including the RaisePropertyChanged
        ' calls, continue off the calling context.
        Dim _groupMemberServerReply As ServerLKModelListReplyContext(Of LKGroupMemberModel) = Await _groupMemberProxy.GroupMemberLookupAsync("", False).ConfigureAwait(False)
        Dim _groupMemberList As New System.Collections.Generic.List(Of LKGroupMemberViewModel)

        ' On failure the list is set to an empty list rather than left Nothing, so bindings see no
        ' entries instead of a null.
        If _groupMemberServerReply.Success Then
            ' Each returned model is wrapped in a lookup view model, keeping the server's order.
            For Each _fromList As LKGroupMemberModel In _groupMemberServerReply.ModelList
                Dim _toListItem As New LKGroupMemberViewModel()

                _toListItem.LKGroupMemberModel = _fromList
                _groupMemberList.Add(_toListItem)
            Next
            Me.GroupMemberLK = _groupMemberList
        Else
            Me.GroupMemberLK = New List(Of LKGroupMemberViewModel)
        End If

        ' These notifications make the available list and the dependent display names recalculate
        ' against the new list.
        Me.RaisePropertyChanged("AvailableGroupMemberLK")
        Me.RaisePropertyChanged("GroupMember_DisplayName")
        Me.RaisePropertyChanged("GroupMemberID_DisplayName")

        Dim _academicYearProxy As New AcademicYearProxy
        Dim _academicYearServerReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await _academicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
        Dim _academicYearList As New System.Collections.Generic.List(Of LKAcademicYearViewModel)

        If _academicYearServerReply.Success Then
            For Each _fromList As LKAcademicYearModel In _academicYearServerReply.ModelList
                Dim _toListItem As New LKAcademicYearViewModel()

                _toListItem.LKAcademicYearModel = _fromList
                _academicYearList.Add(_toListItem)
            Next
            Me.AcademicYearLK = _academicYearList
        Else
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If

        Me.RaisePropertyChanged("AvailableAcademicYearLK")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")

        Dim _bursaryProxy As New BursaryProxy
        Dim _bursaryServerReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await _bursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)
        Dim _bursaryList As New System.Collections.Generic.List(Of LKBursaryViewModel)

        If _bursaryServerReply.Success Then
            For Each _fromList As LKBursaryModel In _bursaryServerReply.ModelList
                Dim _toListItem As New LKBursaryViewModel()

                _toListItem.LKBursaryModel = _fromList
                _bursaryList.Add(_toListItem)
            Next
            Me.BursaryLK = _bursaryList
        Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
        End If

        ' The bursary list serves three display-name properties, Bursary, Bursary1 and Bursary2,
        ' so all three are notified.
        Me.RaisePropertyChanged("AvailableBursaryLK")
        Me.RaisePropertyChanged("Bursary_DisplayName")
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")

        Dim _remissionProxy As New RemissionProxy
        Dim _remissionServerReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await _remissionProxy.RemissionLookupAsync("", False).ConfigureAwait(False)
        Dim _remissionList As New System.Collections.Generic.List(Of LKRemissionViewModel)

        If _remissionServerReply.Success Then
            For Each _fromList As LKRemissionModel In _remissionServerReply.ModelList
                Dim _toListItem As New LKRemissionViewModel()

                _toListItem.LKRemissionModel = _fromList
                _remissionList.Add(_toListItem)
            Next
            Me.RemissionLK = _remissionList
        Else
            Me.RemissionLK = New List(Of LKRemissionViewModel)
        End If

        Me.RaisePropertyChanged("AvailableRemissionLK")
        Me.RaisePropertyChanged("Remission_DisplayName")
        Me.RaisePropertyChanged("Remission_DisplayName")

        ' The result is True even if every lookup call failed; failure shows only as empty lists.
        Return True

    End Function
#End Region

#Region " Save Data to the LK data on the server"
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function UpdateLKData(ByVal GroupMemberBillingProxy As GroupMemberBillingProxy) As Task

        ' An item that is neither added, modified nor deleted sends nothing to sync.
        If (Me.ItemModel.WasAddedOrModified()) Then
            ' Fields are copied one by one, so a new billing field reaches the sync record only if
            ' it is added here.
            Dim _syncGroupMemberBilling As New syncGroupMemberBillingModel
            _syncGroupMemberBilling.GroupMemberBilling = Me.GroupMemberBilling
            _syncGroupMemberBilling.GroupMemberID = Me.GroupMemberID
            _syncGroupMemberBilling.AcademicYear = Me.AcademicYear
            _syncGroupMemberBilling.Debtor = Me.Debtor
            _syncGroupMemberBilling.Cost = Me.Cost
            _syncGroupMemberBilling.DiscountDsc = Me.DiscountDsc
            _syncGroupMemberBilling.Discount = Me.Discount
            _syncGroupMemberBilling.Bursary1 = Me.Bursary1
            _syncGroupMemberBilling.Bursary1Amt = Me.Bursary1Amt
            _syncGroupMemberBilling.Bursary2 = Me.Bursary2
            _syncGroupMemberBilling.Bursary2Amt = Me.Bursary2Amt
            _syncGroupMemberBilling.Remission = Me.Remission
            _syncGroupMemberBilling.RemissionAmt = Me.RemissionAmt
            _syncGroupMemberBilling.GoodsValue = Me.GoodsValue
            _syncGroupMemberBilling.VATRate = Me.VATRate
            _syncGroupMemberBilling.VATValue = Me.VATValue
            _syncGroupMemberBilling.Package = Me.Package
            ' The boolean arguments are passed as fixed values, and the sync reply is not
            ' inspected, so a sync failure does not change Save's result.
            Await GroupMemberBillingProxy.UpdateGroupMemberBillingToSyncAsync(True, _syncGroupMemberBilling, False)
        ElseIf (Me.ItemModel.WasDeleted()) Then
            ' For a deletion, only the GroupMemberBilling value is sent to identify the record.
            Await GroupMemberBillingProxy.DeleteGroupMemberBillingToSyncAsync(True, Me.GroupMemberBilling, False)
        End If

    End Function
#End Region

End Class
