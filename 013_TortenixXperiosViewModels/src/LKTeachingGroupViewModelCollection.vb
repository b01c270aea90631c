' Holds the loaded teaching-group lookup rows as view models and produces the filtered subset that
' a lookup list binds to. LoadLookupItemsAsync replaces VMLK with rows fetched through the proxy,
' optionally auto-selects, then signals that VMFilteredLK must be re-read. That property is
' computed on each read from VMLK, LKFilter and the shared archive and take-count settings.
' SetSelectedAsync indexes into that same filtered view, so selection indexes refer to filtered
' positions, not raw VMLK positions.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeachingGroupViewModelCollection
    Inherits LKBaseViewModelCollection


    Public Sub New()
    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeachingGroupViewModel)
        Get
            ' A filter 36 characters long with a hyphen at index 8 matches the hyphenated GUID
            ' layout (8-4-4-4-12), so it is treated as an exact ID rather than a name prefix.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                'Filter on ID
                Return VMLK.Where(Function(x) x.ID.Equals(Guid.Parse(LKFilter)))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A non-null list from GetFilteredLKList takes precedence over the local
                    ' prefix match; both paths drop archived rows unless IncludeArchive is set and
                    ' cap the result at LookupTakeNo.
                    Dim FullList As IEnumerable(Of LKTeachingGroupViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKTeachingGroupViewModel))

                    If FullList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return FullList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return FullList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        'Filter on Name
                        If XperiosViewModel.IncludeArchive Then
                            ' The prefix match is case-insensitive because both sides are lowered;
                            ' for example, filter "ma" matches the description "Maths 7B".
                            Return VMLK.Where(Function(x) x.TeachingGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) Not x.Archive AndAlso
                                                          x.TeachingGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    ' Any exception raised while building the filter yields Nothing instead of
                    ' reaching the binding.
                    Return Nothing
                End Try
            End If

        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKTeachingGroupViewModel)
    Public Property VMLK As ObservableCollection(Of LKTeachingGroupViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeachingGroupViewModel))
            ' The handler moves with the collection, so a replaced collection no longer raises
            ' events into this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID that is not present in VMLK is ignored.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lkReply = Await New TeachingGroupProxy().TeachingGroupLookupAsync(Predicate)
        If lkReply.Success Then
            ' Each row gets ParentCollection set to this collection; a failed lookup still
            ' replaces VMLK with an empty collection, so stale rows disappear.
            VMLK = New ObservableCollection(Of LKTeachingGroupViewModel)
            For Each mdl In lkReply.ModelList
                VMLK.Add(New LKTeachingGroupViewModel With {.LKTeachingGroupModel = mdl, .ParentCollection = Me})
            Next
        Else
            VMLK = New ObservableCollection(Of LKTeachingGroupViewModel)
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 asks SetSelectedAsync for the first non-archived row in the filtered
            ' view.
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return lkReply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If the filtered view is empty or every row in it is archived, FirstOrDefault passes
            ' Nothing as the current item.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function


End Class
