' Supplies a lookup list of activity plan year view models, loading it from the
' ActivityPlanYearProxy and exposing a filtered, size-limited view of it. Reading vmFilteredLK
' while vmLK is empty can start a background load, which fills vmLK and raises a change so the
' view is read again. FilterChanged clears vmLK and bumps a version counter, so that the next read
' reloads and any replies already in flight are dropped.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel
Imports Zendevio.Users
Imports Zendevio.ViewModels


Public Class LKActivityPlanYearViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKActivityPlanYearViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Below three filter characters no query is sent and the getter keeps
                        ' returning Nothing.
                        If LKFilter.Length >= 3 Then
                            Task.Run(Async Function()
                                         ' Quotes are doubled for the LIKE predicate, so a filter
                                         ' of it's is sent as ActivityPlan like 'it''s%'.
                                         Await LoadLookupItemsAsync($"ActivityPlan like '{LKFilter.Replace("'", "''")}%'", False)
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    ' Until the background load finishes, callers get Nothing.
                    Return Nothing
                Else
                    Dim strFiltered As IEnumerable(Of LKActivityPlanYearViewModel) = GetFilteredLKList()

                    If Not strFiltered Is Nothing Then

                        Return strFiltered
                    Else
                        ' Used only when GetFilteredLKList returns Nothing; at most LookupTakeNo
                        ' items are returned, with archived items left out unless IncludeArchive
                        ' is set.
                        If EnsembleViewModel.IncludeArchive Then
                            Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Incremented by FilterChanged and compared by LoadLookupItemsAsync to spot replies that
    ''' arrive after a filter change.
    ''' </summary>
    Private m_LoadVersion As Integer

    Private m_vmLK As ObservableCollection(Of LKActivityPlanYearViewModel)
    Public Property vmLK As ObservableCollection(Of LKActivityPlanYearViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityPlanYearViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced
            ' collection keeps no handler.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
        'Do nothing...
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 selects the first filtered item that is shown and not archived.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' If the list is not loaded or the ID is absent, nothing happens.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        Threading.Interlocked.Increment(m_LoadVersion)
        ' Setting vmLK to Nothing makes the next vmFilteredLK read start a new load.
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxyLookup As New ActivityPlanYearProxy

        Dim loadVersion As Integer = Threading.Volatile.Read(m_LoadVersion)

        Dim srclk = Await proxyLookup.ActivityPlanYearLookupAsync(Predicate, UseMaster)

        ' Results requested before the latest filter change are no longer current.
        If loadVersion <> Threading.Volatile.Read(m_LoadVersion) Then Return srclk

        ' A failed reply still leaves an empty collection, so vmFilteredLK stops starting new
        ' loads.
        If Not srclk.Success Then
            vmLK = New ObservableCollection(Of LKActivityPlanYearViewModel)
        Else
            vmLK = New ObservableCollection(Of LKActivityPlanYearViewModel)

            For Each LKModel In srclk.ModelList
                Dim LKVM As New LKActivityPlanYearViewModel With {
                    .LKActivityPlanYearModel = LKModel,
                    .ParentCollection = Me
                }

                vmLK.Add(LKVM)
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then SetSelected(-1)

        Return srclk
    End Function

    ''' <summary>
    ''' No request is made; an empty reply context is returned.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Dim lkrc As New ServerReplyContext

        Return lkrc
    End Function


End Class
