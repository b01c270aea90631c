' Holds the lookup list of vision observation view models and exposes a filtered, capped view of
' it for selection controls. LoadLookupItemsAsync replaces VMLK with fresh items from the proxy,
' each linked back to this collection. It then may auto-select and notifies VMFilteredLK.
' VMFilteredLK applies an ID match, the inherited custom filter, or a case-insensitive description
' prefix, hiding archived items unless IncludeArchive is set. SetSelectedAsync reads from that
' filtered view, so selection indexes are filtered positions.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionObservationViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKVisionObservationViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationViewModel)
        Get
            ' A filter of exactly 36 characters with a hyphen at index 8 bypasses the archive rule
            ' and the LookupTakeNo cap, returning the entry whose ID matches it.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' The match compares the GUID's hyphenated string form without regard to case.
                Return VMLK.Where(Function(x) x.ID.ToString.Equals(LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    Else
                        ' A non-Nothing result from GetFilteredLKList takes precedence over the
                        ' description-prefix match. Only the archive rule and the cap are then
                        ' applied to it.
                        Dim fl As IEnumerable(Of LKVisionObservationViewModel) = GetFilteredLKList()
                        If fl IsNot Nothing Then
                            If XperiosViewModel.IncludeArchive Then
                                Return fl.Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return fl.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        Else
                            If XperiosViewModel.IncludeArchive Then
                                ' Both sides are lowercased, so filter "cat" matches a description
                                ' starting "Cat". An empty filter matches every item. With
                                ' LookupTakeNo 50, at most 50 items come back.
                                Return VMLK.Where(Function(x) x.VisionObservationDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return VMLK.Where(Function(x) (x.Archive = False And x.VisionObservationDsc.ToLower.StartsWith(LKFilter.ToLower))).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing instead of reaching the
                    ' binding.
                    Return Nothing
                End Try

            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKVisionObservationViewModel)
        Set(value As ObservableCollection(Of LKVisionObservationViewModel))
            ' The handler is detached from the old list before the swap, so a replaced collection
            ' no longer calls into this object.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            ' Only VMLK is announced here. The loader raises VMFilteredLK separately once the list
            ' is filled.
            RaisePropertyChanged("VMLK")
        End Set
        Get
            Return m_vmLK
        End Get
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The first item with a matching ID is asked to refresh its lookup through LookupChanged
        ' with an empty argument.
        Dim vmToModify = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        vmToModify.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim AReply = Await New VisionObservationProxy().VisionObservationLookupAsync(Predicate)
        If Not AReply.Success Then
            ' On failure the list becomes empty rather than Nothing, so Count and filtering still
            ' work, and the failed reply is still returned.
            Me.VMLK = New ObservableCollection(Of LKVisionObservationViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKVisionObservationViewModel)
            For Each LKVisionObservation In AReply.ModelList
                ' ParentCollection links each item back to this collection.
                Me.VMLK.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = LKVisionObservation, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 re-selects the item that matches the current model, not the first entry.
            Await SetSelectedAsync(-1)
        End If
        Me.RaisePropertyChanged("VMFilteredLK")
        Return AReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' This picks the filtered item whose ID equals CurrentLKModel's ID. With no current
            ' model every comparison gives False, and Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' Here Index is a position in the filtered, capped sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
