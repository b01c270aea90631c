Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor
Imports VelneNor.UmWeb.XupiterCore
Imports VelneNor.UmWeb.XupiterCore.Models

''' <summary>
''' View model for one group membership; it adds loading of the membership this one was
''' transferred to.
''' </summary>
Public Partial Class GroupMemberViewModel

#Region "Aggregate Property Rules"

    Public Async Function EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        ' Loads through the term's lookup loader (LookupTerm3InvoiceLine); with no line linked there is nothing to load.
        If Term3InvoiceLineID.HasValue Then Await LookupTerm3InvoiceLine(Term3InvoiceLineID.Value)
    End Function
    Public Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        ' Loads through the term's lookup loader (LookupTerm4InvoiceLine); with no line linked there is nothing to load.
        If Term4InvoiceLineID.HasValue Then Await LookupTerm4InvoiceLine(Term4InvoiceLineID.Value)
    End Function
    Public Async Function EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        ' Loads through the term's lookup loader (LookupTerm5InvoiceLine); with no line linked there is nothing to load.
        If Term5InvoiceLineID.HasValue Then Await LookupTerm5InvoiceLine(Term5InvoiceLineID.Value)
    End Function
    Public Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        ' Loads through the term's lookup loader (LookupTerm6InvoiceLine); with no line linked there is nothing to load.
        If Term6InvoiceLineID.HasValue Then Await LookupTerm6InvoiceLine(Term6InvoiceLineID.Value)
    End Function


    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As System.Threading.Tasks.Task
        ' Loads the pupil lookup as the other activity view models do; a lookup already held for this PupilID is kept.
        If PupilID Is Nothing Then Exit Function
        If Me.m_PupilID_PupilLK IsNot Nothing AndAlso Me.m_PupilID_PupilLK.ID = Me.PupilID.Value Then Exit Function
        Dim oResponse As ServerLKModelReplyContext(Of LKPupilModel) = Await New Tortenix.Xperios.DataProxy.PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(Me.PupilID.Value)
        If Not oResponse.Success Then
            Call BaseViewModel.DisplayErrorMessage("Lookup Pupil", oResponse.ErrorContext, Nothing)
        Else
            Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = oResponse.Model}
            RaisePropertyChanged("PupilID_PupilLK")
            Me.LookupPopulated("PupilID_PupilLK")
        End If
    End Function

    Public Async Function EnsureTransferedToGroupMemberViewModelLoadedAsync() As System.Threading.Tasks.Task
        Dim oGroupMemberViewModelCollection As GroupMemberViewModelCollection = New GroupMemberViewModelCollection(Me.RootViewModel, Me.ParentViewModel, True)
        ' The lookup treats this membership's GroupMemberID as the transferred-from key, so
        ' the result is the membership that came after the transfer.
        Dim oTransferedTo_GroupMember As ServerObjectReplyContext(Of GroupMemberViewModel) = Await oGroupMemberViewModelCollection.GroupMemberLookupByTransferedFromAsync(Me.GroupMemberID)

        ' On failure nothing changes and no change is raised, so any earlier loaded value
        ' stays.
        If oTransferedTo_GroupMember.Success = False Then
            Exit Function
        Else
            ' A successful reply with no object clears any earlier value.
            Me.m_TransferedToGroupMemberViewModel = oTransferedTo_GroupMember.ReplyObject
            If Me.m_TransferedToGroupMemberViewModel IsNot Nothing Then
                ' The found membership is shown collapsed.
                Me.m_TransferedToGroupMemberViewModel.MembershipIsExpanded = False
            End If
            ' This is raised after every successful lookup, even when nothing was found, so
            ' bindings also see a cleared value.
            Me.RaisePropertyChanged("TransferedToGroupMemberViewModel")
        End If
    End Function


#End Region

End Class
