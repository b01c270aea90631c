' Holds remission lookup view models loaded through RemissionProxy and exposes a filtered,
' size-limited view of them. LoadLookupItemsAsync replaces VMLK and then raises a change for
' VMFilteredLK. VMFilteredLK is recomputed on each read from LKFilter, the archive flag and
' LookupTakeNo. SetSelectedAsync picks from that filtered view, so an index refers to a filtered
' position, not a VMLK position.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKRemissionViewModelCollection : Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKRemissionViewModel)
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKRemissionViewModel)
        Get
            ' A 36-character filter with '-' at index 8 has the shape of a hyphenated GUID, so it
            ' is matched against item IDs instead of descriptions, with no IsCurrent or
            ' LookupTakeNo limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString("D").ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If

                    ' A non-null list from GetFilteredLKList takes precedence over the description
                    ' prefix match; a failed cast ends in the Catch and yields Nothing.
                    Dim oFilteredList As IEnumerable(Of LKRemissionViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKRemissionViewModel))
                    If oFilteredList IsNot Nothing Then
                        ' Archived items pass only when IncludeArchive is set, and at most
                        ' LookupTakeNo items are returned either way.
                        If XperiosViewModel.IncludeArchive Then
                            Return oFilteredList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return oFilteredList.Where(Function(x) x.IsCurrent).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.RemissionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.IsCurrent AndAlso x.RemissionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKRemissionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKRemissionViewModel))
            ' Detaching from the old collection before the swap keeps a replaced list from still
            ' raising into this instance.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first view model with a matching ID is refreshed; an unknown ID does nothing.
        Dim oVM As LKRemissionViewModel = (From vm In VMLK Where vm.LKRemissionModel.ID = ID).FirstOrDefault
        If oVM IsNot Nothing Then oVM.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim oRP As RemissionProxy = New RemissionProxy()
        Dim oReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await oRP.RemissionLookupAsync(Predicate)
        ' A failed reply still yields an empty collection, so bindings drop the previous items.
        If Not oReply.Success Then
            VMLK = New ObservableCollection(Of LKRemissionViewModel)
        Else
            VMLK = New ObservableCollection(Of LKRemissionViewModel)()
            For Each oModel As LKRemissionModel In oReply.ModelList
                VMLK.Add(New LKRemissionViewModel With {.LKRemissionModel = oModel, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return oReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the first current item in the filtered view, or Nothing if there is
            ' none.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
