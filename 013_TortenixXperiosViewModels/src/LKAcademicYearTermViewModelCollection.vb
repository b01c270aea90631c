' Holds a lookup list of academic year term view models and exposes a filtered, size-capped view
' of it for selection. LoadLookupItemsAsync fetches items through the proxy and replaces VMLK
' through its setter, which moves the CollectionChanged handler to the new list. It then
' optionally auto-selects and raises a change notice for VMFilteredLK. SetSelectedAsync picks
' items from VMFilteredLK, so selection follows the current filter and archive settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client

Public Class LKAcademicYearTermViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKAcademicYearTermViewModel)


    'lookup repo'
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAcademicYearTermViewModel)
        Get
            'check if guid, then pegged'
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then  'is guid value pick from list'
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            End If
            'filtered logic by predicate text'
            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' If GetFilteredLKList returns Nothing, the code falls back to a case-insensitive
                ' prefix match on the description.
                Dim llst As IEnumerable(Of LKAcademicYearTermViewModel) = GetFilteredLKList()
                If llst IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        ' LookupTakeNo caps the result; when archived items are excluded, the cap
                        ' is applied after that filter.
                        Return llst.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return llst.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(Function(x) x.AcademicYearTermDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.AcademicYearTermDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)

                    End If
                End If

            Catch ex As Exception
                ' Any exception yields Nothing, so callers must expect Nothing as well as an empty
                ' sequence.
                Return Nothing
            End Try
        End Get
    End Property

    '' lookup repo''
    Public Property VMLK As ObservableCollection(Of LKAcademicYearTermViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAcademicYearTermViewModel))

            ' The old list is detached before the swap so it no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")

    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Core.ServerReplyContext)
        'load list '
        Dim response = Await (New DataProxy.AcademicYearTermProxy).AcademicYearTermLookupAsync(Predicate)
        If response.Success = False Then
            ' On failure an empty list still replaces the old one, clearing stale items.
            VMLK = New ObservableCollection(Of LKAcademicYearTermViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKAcademicYearTermViewModel)
            For Each item In response.ModelList
                VMLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = item, .ParentCollection = Me})
            Next

        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed on each read, so bindings only re-query it after this notice.
        RaisePropertyChanged("VMFilteredLK")
        Return response

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' Index -1 selects the first filtered item that is shown and not archived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault)
        Else
            ' Other indexes count positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
        'current selected lookup item'
    End Function
End Class
