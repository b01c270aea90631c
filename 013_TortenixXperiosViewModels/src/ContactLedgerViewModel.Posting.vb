''' <summary>
''' The posting steps a ledger entry takes part in (ContactLedgerViewModelCollection's invoice and
''' adjustment posts): the state a post has put it in, its lookup key, and the post of the ledger it
''' stands in.
''' </summary>
Partial Public Class ContactLedgerViewModel
    Implements DLBaseViewModel

    Private m_PostingState As String = ""
    ''' <summary>
    ''' The state the last posting step put the entry in (NotProcessed, FullAllocation, Prepared,
    ''' Approved ...); held on the screen only, the stored record keeps its Status.
    ''' </summary>
    Public ReadOnly Property PostingState As String
        Get
            Return m_PostingState
        End Get
    End Property

    ''' <summary>
    ''' Puts the entry in State and queues the notice of it on ScreenUpdate, which raises it once
    ''' the posting step is done.
    ''' </summary>
    Public Overridable Sub AlterState(State As String, ScreenUpdate As UnitOfScreenUpdate) Implements IContactLedgerViewModel.AlterState
        m_PostingState = State
        ScreenUpdate.AddScreenUpdate(Sub() RaisePropertyChanged(NameOf(PostingState)))
    End Sub

    ''' <summary>
    ''' True when Lookup is this entry's own ledger row (the same TransID).
    ''' </summary>
    Public Function CheckInternalURLKey(Lookup As Tortenix.Xperios.Core.ILKRowBaseModel) As Boolean Implements IContactLedgerViewModel.CheckInternalURLKey
        Return Lookup IsNot Nothing AndAlso TransID = Lookup.ID
    End Function

    ''' <summary>
    ''' Brings a posted entry through to the debtor: the debtor's summary values on the ledger are
    ''' raised again.
    ''' </summary>
    Public Function UpdateDebtorSharedAsync() As Task Implements IContactLedgerViewModel.UpdateDebtorSharedAsync
        ParentCollection?.RefreshDebtorSummaryValues()
        Return Task.CompletedTask
    End Function

    ''' <summary>
    ''' Puts the entry in a batch update (a list's UpdateListAsync): its record goes into ModelList, once
    ''' (DoneUniqueIDList holds the entries already listed), and its TransID into UniqueIDList; an entry
    ''' with no record, or none the action updates, adds nothing.
    ''' </summary>
    Public Function UpdateItemAsync(ObjectStateAction As Core.DataEnums.ObjectStateActionEnum, ModelList As IList, UniqueIDList As List(Of Guid), DoneUniqueIDList As List(Of Guid)) As Task(Of ServerReplyContext) Implements IContactLedgerViewModel.UpdateItemAsync
        If ItemModelBase IsNot Nothing AndAlso ItemModelBase.IsUpdateRequired(ObjectStateAction) AndAlso Not DoneUniqueIDList.Contains(TransID) Then
            ModelList.Add(ItemModelBase)
            UniqueIDList.Add(TransID)
            DoneUniqueIDList.Add(TransID)
        End If
        Return Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Posts the document the entry belongs to: the ledger it stands in saves its changes.
    ''' </summary>
    Public Async Function PostDocumentAsync() As Task(Of ServerReplyContext) Implements DLBaseViewModel.PostDocumentAsync
        Return Await ParentCollection.UpdateListAsync()
    End Function

End Class

''' <summary>
''' A debtor ledger document (invoice, adjustment ...) that can be posted.
''' </summary>
Public Interface DLBaseViewModel
    Function PostDocumentAsync() As Task(Of ServerReplyContext)
End Interface
