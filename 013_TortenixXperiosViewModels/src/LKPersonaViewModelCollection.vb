' Holds the persona lookup list and the filtered view that a lookup control shows.
' LoadLookupItemsAsync replaces VMLK with view models built from PersonaProxy results, optionally
' selects the current item, and then announces VMFilteredLK. VMFilteredLK is recomputed on every
' read from VMLK, LKFilter and the archive and size settings of XperiosViewModel. SetSelectedAsync
' and RefreshModifiedItem act on items of these lists.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKPersonaViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for VMLK; only the VMLK setter assigns it, so the CollectionChanged handler
    ''' stays attached to exactly one list.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKPersonaViewModel)

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKPersonaViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 is read as a Guid text and matched
            ' case-insensitively against item IDs, ignoring the archive flag and the LookupTakeNo
            ' limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing Then
                Return From x In VMLK Where x.ID.ToString.Equals(LKFilter, StringComparison.OrdinalIgnoreCase)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A non-Nothing list from GetFilteredLKList takes precedence over the
                    ' description match below.
                    Dim lkList As IEnumerable(Of LKPersonaViewModel) = GetFilteredLKList()
                    If lkList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return lkList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return lkList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Case-insensitive prefix match on PersonaDsc: the filter "ad" keeps
                            ' "Admin" and "ADVISOR" but not "Lead", and results are capped at
                            ' LookupTakeNo.
                            Return (From x In VMLK Where x.PersonaDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From x In VMLK Where x.PersonaDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Exceptions raised while the query is built give Nothing instead of
                    ' propagating to the binding.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKPersonaViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKPersonaViewModel))
            ' Detaching from the old list before the swap keeps a replaced collection from still
            ' calling ListChanged.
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

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Exit Sub
        ' Searches the full list rather than the filtered view; an unknown ID or an unloaded list
        ' does nothing.
        Dim item As LKPersonaViewModel = (From x In VMLK Where x.ID = ID).FirstOrDefault
        If item IsNot Nothing Then item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lkModelList As ServerLKModelListReplyContext(Of LKPersonaModel)
        lkModelList = Await New PersonaProxy().PersonaLookupAsync(Predicate)
        ' A failed lookup still installs an empty list, so the control does not show stale items;
        ' the reply is returned either way for the caller to check Success.
        If Not lkModelList.Success Then
            VMLK = New ObservableCollection(Of LKPersonaViewModel)
        Else
            VMLK = New ObservableCollection(Of LKPersonaViewModel)
            For Each osModel As LKPersonaModel In lkModelList.ModelList
                VMLK.Add(New LKPersonaViewModel With {.LKPersonaModel = osModel, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 asks SetSelectedAsync for the item marked IsCurrent rather than for a
            ' position.
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed and the VMLK setter only announces VMLK, so the filtered view
        ' must be announced here after the list is filled.
        RaisePropertyChanged("VMFilteredLK")
        Return lkModelList
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault yields Nothing when no filtered item is current, and that Nothing is
            ' passed on.
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.IsCurrent).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
