' Holds lookup view models for vision observation questions and exposes a filtered, size-capped
' view of them for selection. LoadLookupItemsAsync fetches models through the proxy and replaces
' VMLK with a new collection. Each item is linked back to this collection. It then optionally
' auto-selects an item and announces that VMFilteredLK changed. VMFilteredLK reads LKFilter,
' IncludeArchive and LookupTakeNo on every access, and SetSelectedAsync picks from it, so items
' must be loaded before selecting.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionObservationQuestionViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKVisionObservationQuestionViewModel)

    Public Sub New()
    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationQuestionViewModel)

        Get
            'Is Guid?
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(
                    Function(x) x.ID.ToString.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    Else

                        ' A non-null result from GetFilteredLKList takes precedence over the
                        ' description match. Archived items are dropped unless IncludeArchive is
                        ' set, and at most LookupTakeNo items are returned.
                        Dim fltList As IEnumerable(Of LKVisionObservationQuestionViewModel) = Me.GetFilteredLKList
                        If fltList IsNot Nothing Then
                            If (XperiosViewModel.IncludeArchive) Then
                                Return fltList.Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return fltList.
                                    Where(Function(x) x.Archive = False).
                                    Take(XperiosViewModel.LookupTakeNo)

                            End If

                        Else

                            ' Falls back to a case-insensitive prefix match on the description, so
                            ' a filter of "vis" keeps items whose description starts with "Vis".
                            If (XperiosViewModel.IncludeArchive) Then
                                Return VMLK.
                                    Where(Function(x) x.VisionObservationQuestionDsc.ToLower.StartsWith(LKFilter.ToLower)).
                                    Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return VMLK.
                                    Where(Function(x) x.VisionObservationQuestionDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).
                                    Take(XperiosViewModel.LookupTakeNo)
                            End If
                        End If

                    End If
                Catch ex As Exception
                    ' Callers receive Nothing rather than an exception, so they must handle a null
                    ' sequence.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKVisionObservationQuestionViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationQuestionViewModel))
            '--- remove events! ---
            If (Me.m_vmLK IsNot Nothing) Then
                ' Detaches from the old collection before replacing it, so that collection no
                ' longer calls ListChanged after it is swapped out.
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            '--- set store item list ---
            Me.m_vmLK = value
            '--- add events! ---
            If (Me.m_vmLK IsNot Nothing) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            ' Only VMLK is announced here; LoadLookupItemsAsync raises the VMFilteredLK
            ' notification itself.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional call makes an unknown ID a no-op, but VMLK itself must already be
        ' set.
        Me.VMLK.
            Where(Function(x) x.ID = ID).
            FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        'Call proxy and retrieve a list of lookup items
        Dim prxLKItems As VisionObservationQuestionProxy
        Dim lkItemsContext As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel)

        prxLKItems = New VisionObservationQuestionProxy

        lkItemsContext = Await prxLKItems.VisionObservationQuestionLookupAsync(Predicate)

        ' A failed reply still leaves an empty collection, and the reply is returned so the caller
        ' can see the failure.
        If (Not lkItemsContext.Success) Then
            Me.VMLK = New ObservableCollection(Of LKVisionObservationQuestionViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKVisionObservationQuestionViewModel)
            ' Each item is given ParentCollection so it can reach this collection.
            For Each mi As LKVisionObservationQuestionModel In lkItemsContext.ModelList
                Me.VMLK.Add(
                    New LKVisionObservationQuestionViewModel With {
                        .LKVisionObservationQuestionModel = mi,
                        .ParentCollection = Me
                        })
            Next
        End If

        If (Me.AutoSelect) Then
            If Me.VMLK.Count > 0 Then

                ' Index -1 requests the first filtered item that is shown.
                Await Me.SetSelectedAsync(-1)

            End If
        End If

        RaisePropertyChanged("VMFilteredLK")
        Return lkItemsContext

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' When no filtered item has ShowItem set, FirstOrDefault passes Nothing on as the
            ' current item.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(f) f.ShowItem).FirstOrDefault)

        Else
            ' Index counts positions in the filtered, capped sequence rather than in VMLK. For
            ' example, index 0 is the first item left after the archive filter.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function


End Class
