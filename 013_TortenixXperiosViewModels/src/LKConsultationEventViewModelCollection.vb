' Holds the consultation-event lookup list and serves a filtered, size-limited view of it for
' selection. LoadLookupItemsAsync fetches models through a proxy, wraps each in a view model
' linked back to this collection, and replaces VMLK. VMFilteredLK narrows VMLK by the filter text
' and the archive setting, and SetSelectedAsync picks from that filtered view, so a load must come
' before selection can find anything.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKConsultationEventViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKConsultationEventViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape of a GUID string. Here
            ' items are prefix-matched on description, with no archive filter and no LookupTakeNo
            ' limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ConsultationEventDsc.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If

                    ' A non-Nothing list from GetFilteredLKList takes precedence. Otherwise the
                    ' description prefix match below is used, made case-insensitive by calling
                    ' ToLower on both sides.
                    Dim DataList As IEnumerable(Of LKConsultationEventViewModel) = GetFilteredLKList()
                    If DataList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return DataList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' With IncludeArchive off, archived items are dropped before the limit
                            ' is applied, so up to LookupTakeNo non-archived items come back.
                            Return DataList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.ConsultationEventDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.ConsultationEventDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing instead of propagating to the
                    ' caller.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKConsultationEventViewModel)
    Public Property VMLK As ObservableCollection(Of LKConsultationEventViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKConsultationEventViewModel))
            ' Detaching from the old collection before the swap keeps a replaced collection from
            ' still invoking ListChanged.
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
        ' Finds the view model whose model ID matches and has it re-announce its lookup state.
        Dim vm As LKConsultationEventViewModel = VMLK.Where(Function(x) x.LKConsultationEventModel.ID = ID).FirstOrDefault
        vm.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim srrLK As ServerLKModelListReplyContext(Of LKConsultationEventModel) = Await (New ConsultationEventProxy).ConsultationEventLookupAsync(Predicate)
        If Not srrLK.Success Then
            ' A failed reply still replaces VMLK with an empty collection, so items from an
            ' earlier load are cleared. The reply is returned either way so the caller can check
            ' Success.
            VMLK = New ObservableCollection(Of LKConsultationEventViewModel)
        Else
            VMLK = New ObservableCollection(Of LKConsultationEventViewModel)
            For Each lk As LKConsultationEventModel In srrLK.ModelList
                VMLK.Add(New LKConsultationEventViewModel With {.LKConsultationEventModel = lk, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 selects the first filtered item whose ShowItem is true.
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed from VMLK and has no setter, so its change must be raised here.
        RaisePropertyChanged("VMFilteredLK")
        Return srrLK
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem).FirstOrDefault)
        Else
            ' ElementAtOrDefault gives Nothing for an out-of-range index, and that Nothing is
            ' passed on to SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
