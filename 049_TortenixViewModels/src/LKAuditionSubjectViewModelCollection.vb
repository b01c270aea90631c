' Holds the loaded audition-subject view models in vmLK and offers a filtered view of them for
' binding. LoadLookupItemsAsync fetches models through the proxy, wraps each in a view model
' linked back to this collection, and then selects the first shown, non-archived item.
' vmFilteredLK uses GetFilteredLKList when that returns a list and the full vmLK otherwise.
' SetSelected and RefreshModifiedItem work on these lists after loading.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKAuditionSubjectViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Fields"

#End Region

#Region "Properties"
    'Filtered list property
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionSubjectViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing

            Dim FilteredList As IEnumerable(Of LKAuditionSubjectViewModel)

            Try
                'Do checks for user-based filters
                FilteredList = GetFilteredLKList()
                ' A Nothing result from GetFilteredLKList means the unfiltered vmLK is returned;
                ' any exception yields Nothing.
                If Not FilteredList Is Nothing Then Return FilteredList
                Return vmLK
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    'Pass-through to allow override of list-changed actions
    Public Property vmLK As ObservableCollection(Of LKAuditionSubjectViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionSubjectViewModel))
            ' The handler is detached from the old collection before the swap, so the replaced
            ' list no longer calls ListChanged.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKAuditionSubjectViewModel)
#End Region

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#Region "Methods"
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' With -1 the first item that is shown and not archived is selected. For example,
            ' given [archived, shown+active], the second item is chosen.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Find the item with the matching ID
        Dim LK = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()

        'Reload all the properties
        LK.LookupChanged()
    End Sub

    ''' <summary>
    ''' A failed load still ends with an empty vmLK, never Nothing, and the proxy's reply is
    ''' returned either way.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim lproxy As New DataProxy.AuditionSubjectProxy()
        Dim replycontext As ServerLKModelListReplyContext(Of LKAuditionSubjectModel) = Await lproxy.AuditionSubjectLookupAsync(Predicate, UseMaster)

        If Not replycontext.Success Then
            vmLK = New ObservableCollection(Of LKAuditionSubjectViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAuditionSubjectViewModel)

            'Transfer models into the list of viewmodels
            For Each LKModel In replycontext.ModelList
                Dim x As New LKAuditionSubjectViewModel()
                x.LKAuditionSubjectModel = LKModel
                ' Each item is linked back to this collection.
                x.ParentCollection = Me
                vmLK.Add(x)
            Next
        End If

        ' Raised so that bindings re-query the filtered view after vmLK has been replaced.
        RaisePropertyChanged("vmFilteredLK")

        'Set the selected index
        If vmLK.Count > 0 Then SetSelected(-1)

        Return replycontext
    End Function

#End Region

End Class
