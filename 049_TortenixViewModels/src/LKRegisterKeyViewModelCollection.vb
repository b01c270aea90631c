' Holds the loaded register-key lookup view models and serves a filtered, capped subset of them to
' a lookup list. LoadLookupItemsAsync fills vmLK from RegisterKeyProxy, then raises a change for
' vmFilteredLK and picks a default item through SetSelected. vmFilteredLK prefers the base class's
' GetFilteredLKList; otherwise it matches RegisterKeyDsc by prefix against LKFilter. In both cases
' it applies EnsembleViewModel.IncludeArchive and caps the result at LookupTakeNo. SetSelected
' reads vmFilteredLK, so vmLK must be loaded first.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKRegisterKeyViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Public Properties "

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKRegisterKeyViewModel)
        Get
            ' Before any load there is nothing to filter, so Nothing is returned.
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim vmFilteredList As IEnumerable(Of LKRegisterKeyViewModel) = GetFilteredLKList()
                If vmFilteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        ' A list from GetFilteredLKList is returned as a lazy query, whereas the
                        ' fallback branches below are materialized with ToList.
                        Return vmFilteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmFilteredList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowered, so prefix matching ignores case. For example,
                        ' filter "re" matches "Red Key" but not "Spare". The result is then capped
                        ' at LookupTakeNo items.
                        Return vmLK.Where(Function(x) x.RegisterKeyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.RegisterKeyDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                ' Any exception, for instance from ToLower on a Nothing description or filter,
                ' yields Nothing rather than a partial list.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKRegisterKeyViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of LKRegisterKeyViewModel))
            ' Detaching from the old collection before the swap stops it from calling ListChanged
            ' once it is replaced.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKRegisterKeyViewModel)

    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first filtered item that is shown and not archived, or Nothing
            ' when none qualifies. Other indexes pick by position, giving Nothing when out of
            ' range.
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            Me.CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

#End Region

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Expects an item with this ID to be in vmLK, and calls LookupChanged with an empty name
        ' on the first match.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

#Region " Public Methods "

#End Region

#Region " Private Methods "

#End Region

#Region " Private Properties "

#End Region

#Region " Overrides "

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim dp As New RegisterKeyProxy

        Dim svrReply As ServerLKModelListReplyContext(Of LKRegisterKeyModel) = Await dp.RegisterKeyLookupAsync(Predicate, UseMaster)

        If Not svrReply.Success Then
            ' A failed load leaves an empty collection rather than Nothing, so the filtered list
            ' and the Count check below still work.
            Me.vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKRegisterKeyViewModel)
        Else
            Me.vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKRegisterKeyViewModel)
            For Each LR In svrReply.ModelList
                ' ParentCollection links each view model back to this collection.
                Dim LRVM As New LKRegisterKeyViewModel With {.LKRegisterKeyModel = LR,
                    .ParentCollection = Me}
                vmLK.Add(LRVM)
            Next
        End If

        ' force LK filter to refresh
        RaisePropertyChanged("vmFilteredLK")

        ' Selection runs only when items exist, so a failed or empty load leaves CurrentLKModel
        ' unchanged.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        ' The proxy reply is returned as-is so callers can check Success.
        Return svrReply

    End Function

#End Region

End Class
