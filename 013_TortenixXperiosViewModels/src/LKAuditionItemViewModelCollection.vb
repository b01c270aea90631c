' Keeps a lazily loaded lookup list of audition items and exposes a filtered, size-capped view of
' it for binding. The first read of the filtered view while the backing list is Nothing starts a
' background load and returns Nothing. When the load finishes, it replaces the backing list and
' raises a change notice so the view is read again. FilterChanged clears the backing list, and
' that is what makes the next read reload using the current filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKAuditionItemViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKAuditionItemViewModel)

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKAuditionItemViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    ' GettingData stops a second load from starting while one is still running, so
                    ' repeated reads during loading just return Nothing.
                    If GettingData Then
                        Return Nothing
                    Else
                        '  no data.  load some 
                        GettingData = True
                        Task.Run(Async Function()
                                     ' A 36-character filter with a hyphen at index 8 is taken as
                                     ' a hyphenated GUID and matched exactly in lowercase. Any
                                     ' other filter goes through the general search.
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         ' Single quotes are doubled so the filter stays inside
                                         ' the quoted literal of the predicate string.
                                         Await LoadLookupItemsAsync("AuditionItem = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                         GettingData = False
                                     Else
                                         ' The prefix search runs only when the large-table loader
                                         ' returns False and the filter has at least 3 characters.
                                         ' If either condition fails, VMLK can stay Nothing, and
                                         ' the next read starts another load.
                                         If Await LoadLargeTableLKRecordsAsync() = False Then
                                             If LKFilter.Length >= 3 Then
                                                 Await LoadLookupItemsAsync("AuditionItemDsc like '" & LKFilter.Replace("'", "''") & "%'")
                                             End If
                                         End If
                                         GettingData = False
                                     End If
                                 End Function) 'Fire and forget for now 
                        Return Nothing
                    End If
                End If


                ' A non-Nothing result from GetFilteredLKList takes priority. Otherwise the full
                ' list is capped at LookupTakeNo, and archived items are dropped unless
                ' IncludeArchive is set.
                Dim arrFiltered As IEnumerable(Of LKAuditionItemViewModel) = GetFilteredLKList()
                If Not arrFiltered Is Nothing Then
                    Return arrFiltered
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(item) Not item.LKAuditionItemModel.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Any exception raised while building the view ends up here, so the binding gets
            ' Nothing.
            Return Nothing
        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKAuditionItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal Value As ObservableCollection(Of LKAuditionItemViewModel))
            ' The handler is detached from the outgoing collection before the swap, so a replaced
            ' list no longer raises into this object.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If
            m_vmLK = Value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf ListChanged)
            End If
            ' Only VMLK is announced here. LoadLookupItemsAsync raises the notice for VMFilteredLK
            ' separately.
            RaisePropertyChanged("VMLK")

        End Set
    End Property


    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Reload critical values 
        If VMLK Is Nothing Then Return
        ' Does nothing if the list is not loaded or no item has this ID. Otherwise only the first
        ' match is refreshed.
        Dim vmItem As LKAuditionItemViewModel = VMLK.Where(Function(item) item.LKAuditionItemModel.ID = ID).FirstOrDefault
        If vmItem IsNot Nothing Then vmItem.LookupChanged("")

    End Sub


    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub


    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply without loading anything, because the data is loaded when
        ' VMFilteredLK is first read.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim returnCTX As ServerReplyContext
        Dim cp As ServerLKModelListReplyContext(Of LKAuditionItemModel) = Await New AuditionItemProxy().AuditionItemLookupAsync(Predicate)
        returnCTX = cp
        ' A failed call still installs an empty collection rather than Nothing, which stops
        ' VMFilteredLK from retrying.
        If Not cp.Success Then
            VMLK = New ObservableCollection(Of LKAuditionItemViewModel)
        Else
            VMLK = New ObservableCollection(Of LKAuditionItemViewModel)
            For Each lk As LKAuditionItemModel In cp.ModelList
                VMLK.Add(New LKAuditionItemViewModel With {.LKAuditionItemModel = lk,
                                                                .ParentCollection = Me})
            Next
        End If

        ' With AutoSelect on and items present, the method selects the entry with ID Guid.Empty
        ' and returns before raising VMFilteredLK.
        If Me.AutoSelect Then
            If VMLK.Count > 0 Then
                Await SetSelectedAsync(-1)
                Return returnCTX
            End If
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return returnCTX
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the item whose ID is Guid.Empty. If no item matches, Nothing is
            ' passed.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(item) item.LKAuditionItemModel.ID = Guid.Empty).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
End Class
