' Maintains the receipt lookup list and loads it lazily from the server through the DLReceipt data
' proxy. Reading VMFilteredLK while VMLK is Nothing starts a background load keyed on the current
' filter text and yields Nothing until it finishes. The load then fills VMLK and raises a change
' for VMFilteredLK, so bindings read it again and now get the capped list. FilterChanged clears
' VMLK, so the next read loads again.
Imports Microsoft.VisualBasic
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models

Public Class LKDLReceiptViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLReceiptViewModel)
        Get
            ' Any exception raised inside the getter is swallowed, and the property then yields
            ' Nothing.
            Try

                If (VMLK Is Nothing) Then
                    ' When LoadLargeTableLKRecords returns True, no filtered load starts here and
                    ' the property yields Nothing.
                    If (LoadLargeTableLKRecords()) Then Exit Try
                    'first see if we can use the filter
                    Dim filter As String = LKFilter
                    ' Loading needs at least three characters and skips a filter whose load is
                    ' already running. For example, the filter AB'C builds the predicate TransNo
                    ' like 'AB''C%', with the quote doubled.
                    If (filter.Length >= 3) AndAlso filter <> m_LoadingFilter Then
                        m_LoadingFilter = filter
                        Task.Run(
                        Async Function()
                            Try
                                Await LoadLookupItemsAsync("TransNo like '" & filter.Replace("'", "''") & "%'", False)
                            Finally
                                ' The guard is cleared only if no newer filter replaced it while
                                ' this load ran.
                                If m_LoadingFilter = filter Then m_LoadingFilter = Nothing
                            End Try
                            ' This is raised even when the load fails, so bound controls read the
                            ' property again.
                            RaisePropertyChanged("VMFilteredLK")
                        End Function).ConfigureAwait(False)
                    End If
                    Exit Try
                End If
                ' A non-null result from GetFilteredLKList is returned before the LookupTakeNo cap
                ' applies.
                Dim lkdlTmp = GetFilteredLKList()
                If (lkdlTmp IsNot Nothing) Then Return lkdlTmp
                ' Archived rows are left out unless IncludeArchive is set, and at most
                ' LookupTakeNo rows are returned.
                If EnsembleViewModel.IncludeArchive = True Then Return VMLK.Take(EnsembleViewModel.LookupTakeNo)
                Return VMLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception

            End Try
            Return Nothing
        End Get
    End Property


    Public Sub SetSelected(Index As Integer)
        ' An index of -1 selects the first shown, non-archived row; any other index selects that
        ' position in the filtered list.
        If Index = -1 Then CurrentLKModel = VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault Else CurrentLKModel = VMFilteredLK(Index)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next read of VMFilteredLK start a fresh load.
        VMLK = Nothing
    End Sub

#Region "List Content"

    Public Property VMLK As ObservableCollection(Of LKDLReceiptViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDLReceiptViewModel))
            ' The CollectionChanged handler moves from the old collection to the new one.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private m_vmLK As ObservableCollection(Of LKDLReceiptViewModel)

    Private m_LoadingFilter As String

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region


#Region "Load"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim dlp As New DataProxy.DLReceiptProxy
        Dim scrc As ServerLKModelListReplyContext(Of LKDLReceiptModel) _
            = Await dlp.DLReceiptLookupAsync(Predicate, UseMaster)
        If scrc.Success = False Then
            ' A failed lookup still assigns an empty list, so VMLK is not Nothing and the getter
            ' does not start another load.
            VMLK = New ObservableCollection(Of LKDLReceiptViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDLReceiptViewModel)
            For Each dlr As LKDLReceiptModel In scrc.ModelList
                VMLK.Add(New LKDLReceiptViewModel With {.LKDLReceiptModel = dlr, .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("VMFilteredLK")

        ' Selection is set only when rows exist, so an empty result leaves CurrentLKModel
        ' unchanged.
        If VMLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return scrc
    End Function

    ''' <summary>
    ''' Returns an empty, already completed reply; the getter of VMFilteredLK does the real loading.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        'not required as load occures in VMFilteredLK
        Dim scrc = Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext)

        Return scrc
    End Function

#End Region

#Region "Validation"

#End Region


End Class
