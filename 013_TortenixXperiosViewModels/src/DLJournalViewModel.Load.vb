Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLJournalViewModel

    ''' <summary>
    ''' The journal's record read by its key (TransID, which before the first load comes from the
    ''' lookup row the ledger list built this entry from), with no dependants.
    ''' </summary>
    Public Async Function LoadDataAsync() As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.TransID, 0)
    End Function

    Private m_PaginationCaption As String = ""

    ''' <summary>
    ''' The caption the record card shows for the entry's place in its ledger list.
    ''' </summary>
    Public Property PaginationCaption As String
        Get
            Return m_PaginationCaption
        End Get
        Set(value As String)
            m_PaginationCaption = value
        End Set
    End Property

    ''' <summary>
    ''' "n of m": the entry's place in its ledger list; empty for an entry outside a list.
    ''' </summary>
    Public ReadOnly Property ItemProgressCaption As String
        Get
            If ParentCollection Is Nothing Then Return ""
            Dim Index As Integer = ParentCollection.VmList.IndexOf(Me)
            If Index < 0 Then Return ""
            Return String.Format("{0} of {1}", Index + 1, ParentCollection.VmList.Count)
        End Get
    End Property

    ''' <summary>
    ''' Tells the views bound to this entry, and to its ledger list, that PropertyName changed.
    ''' </summary>
    Public Sub ComplexVmListNotify(PropertyName As String)
        RaisePropertyChanged(PropertyName)
        ParentCollection?.RaisePropertyChanged(PropertyName)
    End Sub

End Class
