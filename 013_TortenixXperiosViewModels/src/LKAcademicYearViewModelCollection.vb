' Holds the academic-year lookup items, loads them through a proxy and exposes a filtered, capped
' view for selection. LoadLookupItemsAsync replaces VMLK with a new collection built from the
' reply, optionally selects the current year, then signals that VMFilteredLK changed. VMFilteredLK
' is recomputed on each read from VMLK, LKFilter and the shared XperiosViewModel settings, and
' SetSelectedAsync picks from that view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAcademicYearViewModelCollection : Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAcademicYearViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape of a hyphenated Guid
            ' string, so it is matched exactly against each ID instead of used as a prefix; the
            ' archive flag and take limit do not apply here.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing

                    ' Here this yields VMLK sorted by AcademicYearNo descending, so the newest
                    ' years come first before the LookupTakeNo cap.
                    Dim filteredCollection As IEnumerable(Of LKAcademicYearViewModel) = GetFilteredLKList()

                    If filteredCollection IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return filteredCollection.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return filteredCollection.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Case-insensitive prefix match on the description, e.g. filter "20"
                            ' matches "2023/24".
                            Return VMLK.Where(Function(x) x.AcademicYearDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.AcademicYearDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    ' Any exception while filtering yields Nothing rather than reaching the
                    ' caller.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKAcademicYearViewModel)

    Public Property VMLK As ObservableCollection(Of LKAcademicYearViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAcademicYearViewModel))
            ' Detaching from the old collection before the swap stops it from still calling
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Expects an ID present in VMLK, since FirstOrDefault gives Nothing when none matches.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged()
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        Return VMLK.OrderByDescending(Function(x) x.AcademicYearNo)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Core.ServerReplyContext)
        Dim reply = Await (New AcademicYearProxy).AcademicYearLookupAsync(Predicate)
        If Not reply.Success Then
            ' A failed reply still leaves an empty, non-null collection for the filtered view to
            ' read.
            VMLK = New ObservableCollection(Of LKAcademicYearViewModel)
        Else
            VMLK = New ObservableCollection(Of LKAcademicYearViewModel)
            For Each lkItem In reply.ModelList
                VMLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = lkItem, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' -1 tells SetSelectedAsync to choose the item flagged IsCurrent.
            Await SetSelectedAsync(-1)
        End If

        ' Raised after VMLK is rebuilt so bound lists re-read the filtered view.
        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If no filtered item is current, Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(f) f.IsCurrent = True).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
