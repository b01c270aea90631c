Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The member's ledger tabs (TabIndexChanged): the extra charges of the membership and the pupil's
''' statement, read from the invoice lines.
''' </summary>
Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' The extra charges raised on the membership: its invoice lines of source Group Membership Extra.
    ''' </summary>
    Public Property AdditionalChargesViewModelCollection As DLInvoiceLineViewModelCollection

    ''' <summary>
    ''' The pupil's statement: every invoice line raised for the member's pupil.
    ''' </summary>
    Public Property PupilStatementViewModelCollection As DLInvoiceLineViewModelCollection

    Public Async Function GetAdditionalChargesAsync() As Task(Of ServerReplyContext)
        If AdditionalChargesViewModelCollection Is Nothing Then AdditionalChargesViewModelCollection = New DLInvoiceLineViewModelCollection(Me.RootViewModel, Me)
        Dim Reply = Await AdditionalChargesViewModelCollection.GetLookupBySourceTypeSourceIDAsync(DLInvoiceLineModel.SourceTypeEnum.GroupMembershipExtra, Me.GroupMemberID)
        RaisePropertyChanged(NameOf(AdditionalChargesViewModelCollection))
        Return Reply
    End Function

    Public Async Function GetPupilStatementAsync() As Task(Of ServerReplyContext)
        If PupilStatementViewModelCollection Is Nothing Then PupilStatementViewModelCollection = New DLInvoiceLineViewModelCollection(Me.RootViewModel, Me)
        If Me.PupilID Is Nothing Then Return New ServerReplyContext
        Dim Reply = Await PupilStatementViewModelCollection.GetItemsByPupilIDAsync(Me.PupilID.Value, True)
        RaisePropertyChanged(NameOf(PupilStatementViewModelCollection))
        Return Reply.ToServerReplyContext()
    End Function

End Class
