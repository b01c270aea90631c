' Holds a lookup list of audition view models and exposes a filtered, size-capped view of it for
' binding. LoadLookupItemsAsync fetches models through AuditionProxy and wraps each one with this
' collection as its parent. It then replaces vmLK, announces that the filtered view changed and
' selects the first visible unarchived item. vmFilteredLK is recomputed on every read from vmLK,
' LKFilter and the EnsembleViewModel settings, so it must be re-announced whenever the list is
' replaced.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels

Public Class LKAuditionViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKAuditionViewModel)
    ''' <summary>
    ''' Computed on each read and capped at LookupTakeNo items, with archived items dropped unless
    ''' IncludeArchive is set. Any exception while filtering, such as a Nothing description, makes
    ''' the property return Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            Else
                Try
                    'apply any filter defined for the lookup list 
                    Dim FilteredLK As IEnumerable(Of LKAuditionViewModel) = GetFilteredLKList()
                    If Not FilteredLK Is Nothing Then
                        If EnsembleViewModel.IncludeArchive Then
                            Return FilteredLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return FilteredLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    Else
                        ' Fallback used only when the filter list is Nothing: it matches
                        ' description prefixes alone, ignoring case.
                        If EnsembleViewModel.IncludeArchive Then
                            Return vmLK.Where(Function(x) x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKAuditionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionViewModel))

            ' Detaching from the old collection before the swap stops a replaced list from still
            ' raising ListChanged here.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("vmLK")

        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Sub SetSelected(Index As Integer)
        ' -1 chooses the first item with ShowItem set and not archived; any other index is read
        ' from the filtered view, and an index past its end yields Nothing.
        If Index = -1 Then
            'set first visible item as current
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'referesh a modified item in the current Lookup list
        Dim LK = vmLK.Where(Function(c) c.ID = ID).FirstOrDefault
        If Not LK Is Nothing Then LK.LookupChanged("")
    End Sub

    Public Sub New()
        MyBase.New()
        HelpPopupEnabled = True
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        'This generic function returns the list of items in the LookupList based on the filter 
        Return vmLK.Where(Function(x) x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.AuditionCode.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).Union(vmLK.Where(Function(x) x.AuditionDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4).Take(EnsembleViewModel.LookupTakeNo))
    End Function
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the name or the code to filter this list, or enter four of more characters of any part of the name"
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DataProxy As New AuditionProxy
        Dim ServerReply As Models.ServerLKModelListReplyContext(Of LKAuditionModel) = Await DataProxy.AuditionLookupAsync(Predicate, UseMaster)

        'create the view model collection from the local context collection of models
        If ServerReply.Success = False Then
            ' A failed reply still yields an empty, non-Nothing list, so the filtering and
            ' selection code can run on it.
            vmLK = New ObservableCollection(Of LKAuditionViewModel)
        Else
            'create new lookup lists
            vmLK = New ObservableCollection(Of LKAuditionViewModel)
            'create lookup thing view model
            For Each LKModel In ServerReply.ModelList
                Dim LK As New LKAuditionViewModel With {.LKAuditionModel = LKModel, .ParentCollection = Me}
                vmLK.Add(LK)
            Next
        End If

        ' vmFilteredLK has no setter, so its change must be raised by hand after vmLK is replaced.
        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then SetSelected(-1)

        ' The reply is returned so callers can check Success themselves.
        Return ServerReply

    End Function

End Class
