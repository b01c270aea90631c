Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

''' <summary>
''' Lookup list of prospectus item language entries. VMLK holds every loaded entry, and
''' VMFilteredLK is the narrowed view.
''' </summary>
Public Class LKProspectusItemLanguageViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()


    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKProspectusItemLanguageViewModel)
        Get
            ' A 36-character filter with a dash at index 8 is read as a Guid string and
            ' matched exactly against ID.ToString(), which writes lowercase.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(pct) pct.LKProspectusItemLanguageModel.ID.ToString() = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    Else
                        ' A Nothing result from GetFilteredLKList means no narrowing, so the
                        ' full list is returned.
                        Dim tmpResult = GetFilteredLKList()
                        If tmpResult IsNot Nothing Then
                            Return tmpResult
                        Else
                            Return VMLK
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try

            End If

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKProspectusItemLanguageViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKProspectusItemLanguageViewModel))
            ' Detach from the old collection first, so a replaced list no longer calls
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            'set the property
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKProspectusItemLanguageViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(pct) pct.LKProspectusItemLanguageModel.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim SLKMLR = Await New DataProxy.ProspectusItemLanguageProxy().ProspectusItemLanguageLookupAsync(Predicate)
        If SLKMLR.Success = False Then
            ' On a failed load the list is emptied rather than kept, and the failed reply is
            ' still returned to the caller.
            VMLK = New ObservableCollection(Of LKProspectusItemLanguageViewModel)()
        Else
            'NOTE -this is in the SUCCESS.
            'all other code is referenced and copied from this pattern.
            'If we were to NOT ADD an item, we would just put in a ELSE - statement and pull the guts of this section down one tab.
            VMLK = New ObservableCollection(Of LKProspectusItemLanguageViewModel)()
            'The reason we would ADD this is so someone would be forced to look to see if code like below (setselectedasync) needed to be added
            'we would NOT want to do that with an ELSE, because no one would realize they didn't check for it.
            For Each pac As Tortenix.Xperios.Models.LKProspectusItemLanguageModel In SLKMLR.ModelList
                VMLK.Add(New LKProspectusItemLanguageViewModel() With {.LKProspectusItemLanguageModel = pac, .ParentCollection = Me})
            Next
        End If
        'pretty sure we want to autoselect instead of setting the first, as it will NOT reset the currently selected structure (which is a good thing).
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' The VMLK setter raises only VMLK, so the filtered view must be announced here, after
        ' the rebuild and the auto-selection.
        RaisePropertyChanged("VMFilteredLK")
        Return SLKMLR
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            ' An index of -1 picks the first filtered entry that is shown and not archived; if
            ' none matches, Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
