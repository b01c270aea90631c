' Holds the lookup list of table view models loaded through TableProxy and serves a filtered,
' capped view of it for selection. LoadLookupItemsAsync rebuilds VMLK from the proxy reply,
' optionally selects the first shown unarchived item, and then notifies that VMFilteredLK changed.
' VMFilteredLK is computed on each read from VMLK, LKFilter and the XperiosViewModel archive and
' take settings, so the selection methods see whatever those hold at that moment.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class LKTableViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Overloads ReadOnly Property VMFilteredLK As IEnumerable(Of LKTableViewModel)
        Get
            ' A 36-character filter with '-' at index 8 is treated as Guid text and matched
            ' against each item's ID; Guid.ToString gives lowercase text, hence the ToLower. This
            ' branch skips both the archive filter and the LookupTakeNo cap.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter.ToLower)
            End If
            ' Where and Take are deferred, so this Try covers building the query; errors raised
            ' while a caller enumerates the result are not caught here.
            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If
                ' Results of the base filter are preferred; when it returns Nothing, TableName is
                ' matched by case-insensitive prefix instead.
                Dim filteredList = CType(GetFilteredLKList(), IEnumerable(Of LKTableViewModel))

                If Not filteredList Is Nothing Then
                    ' Archived items are dropped unless IncludeArchive is set, and at most
                    ' LookupTakeNo items are returned.
                    If XperiosViewModel.IncludeArchive Then
                        Return filteredList.Take(XperiosViewModel.LookupTakeNo)
                    End If
                    Return filteredList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(Function(x) x.TableName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                    Return VMLK.Where(Function(x) x.TableName.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ' Lookup Fields Properties
    Private m_vmLK As ObservableCollection(Of LKTableViewModel)
    Public Overloads Property VMLK As ObservableCollection(Of LKTableViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTableViewModel))
            ' The handler is moved from the old collection to the new one, so only the current
            ' VMLK is wired to ListChanged.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ' Lookup Fields Methods
    Public Overloads Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first filtered item that is shown and not archived, or Nothing if
            ' none qualify.
            CurrentLKModel = VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = VMFilteredLK(Index)
        End If
    End Sub

    Public Overloads Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An unknown ID does nothing, and only the first match is refreshed.
        Dim Item = VMLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If Item IsNot Nothing Then Item.LookupChanged("")
    End Sub

    Public Overloads Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        ' Create the DataProxy Object
        Dim TableDataProxy As New TableProxy

        Dim reply = Await TableDataProxy.TableLookupAsync(Predicate)

        If Not reply.Success Then
            ' A failed load still replaces VMLK with an empty collection, so earlier items are
            ' cleared.
            VMLK = New ObservableCollection(Of LKTableViewModel)
        Else
            ' Add the Lookup Values to the View Models
            VMLK = New ObservableCollection(Of LKTableViewModel)
            For Each itm In reply.ModelList
                ' Each model is wrapped in a view model that points back to this collection.
                VMLK.Add(New LKTableViewModel() With {.LKTableModel = itm, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            SetSelected(-1)
        End If

        ' VMFilteredLK has no backing field, so bindings are told to re-read it after VMLK is
        ' rebuilt; the proxy reply is returned in both cases.
        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' ElementAtOrDefault gives Nothing for an index outside the filtered list instead of
            ' throwing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
