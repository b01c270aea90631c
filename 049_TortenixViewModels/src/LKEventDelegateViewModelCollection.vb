Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Pick-list of event delegates: loads entries matching the typed filter and shows a limited,
''' optionally archive-free view.
''' </summary>
Public Class LKEventDelegateViewModelCollection

    Inherits LKBaseViewModelCollection

#Region "Properties"
    Private m_vmLK As ObservableCollection(Of LKEventDelegateViewModel)
    Private m_LoadVersion As Integer
#End Region

#Region "Sub New"
    Public Sub New()
        MyBase.New
    End Sub
#End Region

#Region "Mole Properties"
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKEventDelegateViewModel)
        Get
            Try
                'If we dont have an LK list populated, then kick off an event to populate of the filtering is long enough
                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords = False Then
                        ' Loads only once at least three characters are typed, and only when
                        ' not in large-table mode.
                        If LKFilter.Length >= 3 Then
                            System.Threading.Tasks.Task.Run(
                            Async Function()
                                ' Doubling single quotes keeps the filter inside the literal,
                                ' and the trailing % makes it a prefix match. "O'B" becomes
                                ' EventID like 'O''B%'.
                                Await LoadLookupItemsAsync("EventID like '" & LKFilter.Replace("'", "''") & "%'", False)
                                ' Makes the view read this property again, now that vmLK holds
                                ' the loaded entries.
                                RaisePropertyChanged("vmFilteredLK")
                            End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Returns Nothing while a load may still be running.
                    Return Nothing
                Else
                    Dim RetVal As IEnumerable(Of LKEventDelegateViewModel) = GetFilteredLKList()
                    ' A result from GetFilteredLKList is returned as it is, without the
                    ' archive and count limits below.
                    If RetVal IsNot Nothing Then Return RetVal
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ' With LookupTakeNo = 20, at most the first 20 non-archived entries
                        ' are shown.
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any error shows the same empty list as "not loaded yet".
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKEventDelegateViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKEventDelegateViewModel))
            ' Unhooks the old list so a replaced collection no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
#End Region

#Region "Methods"

#Region "Collection Events"

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 picks the first shown, non-archived entry. An index past the end
        ' selects Nothing.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault()

        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)

        End If
    End Sub

    ''' <summary>
    ''' Loops through the currently loaded items updating the one that matches the ID
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        If vmLK Is Nothing Then Return
        'Get the item that matches the specified ID
        Dim LK As LKEventDelegateViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        'If we have one, then tell it to refresh
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub

    ''' <summary>
    ''' When the filter changes we want to clear the current collection so that it doesnt show until we refresh the LK items
    ''' </summary>
    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK start a load for the new
        ' filter.
        System.Threading.Interlocked.Increment(m_LoadVersion)
        Me.vmLK = Nothing
        Return
    End Sub
#End Region

#Region "Async Methods"

#Region "Load"


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Version As Integer = m_LoadVersion
        Dim Proxy As EventDelegateProxy = New EventDelegateProxy
        Dim LKListContext As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await Proxy.EventDelegateLookupAsync(Predicate, UseMaster)
        ' A load started before the filter last changed leaves the list as it is.
        If Version <> m_LoadVersion Then Return LKListContext

        If LKListContext.Success = False Then
            ' A failed lookup still sets an empty list, so the getter does not reload for the
            ' same filter.
            Me.vmLK = New ObservableCollection(Of LKEventDelegateViewModel) 'We will figure this out for large set filtering when we have a decent set of characters
        Else
            Me.vmLK = New ObservableCollection(Of LKEventDelegateViewModel) 'We will figure this out for large set filtering when we have a decent set of characters
            For Each LK As LKEventDelegateModel In LKListContext.ModelList
                Dim vmLK As New LKEventDelegateViewModel
                vmLK.LKEventDelegateModel = LK
                vmLK.ParentCollection = Me
                Me.vmLK.Add(vmLK)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If Me.vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return LKListContext
    End Function

#End Region

#Region "Initial Load Async Methods"
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function
#End Region
#End Region

End Class
