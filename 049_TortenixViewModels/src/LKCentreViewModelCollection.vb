' Loads centre lookup entries through a CentreProxy and wraps each returned model in an
' LKCentreViewModel owned by this collection. The entries are exposed through a filtered,
' size-capped view used for display and selection. After a load, vmLK is replaced, change
' notification is raised for both properties, and the first shown unarchived item becomes current.
' Filtering uses either GetFilteredLKList or a prefix match on contact name, and archived entries
' are dropped unless the ensemble includes archives.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.EnumDescriptionAttribute
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKCentreViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Computed on every read and capped at LookupTakeNo items; with LookupTakeNo of 50 and 80
    ''' matches, only the first 50 come back. Any exception, including a failed cast of the filtered
    ''' list, yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKCentreViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim lst = DirectCast(GetFilteredLKList(), IEnumerable(Of LKCentreViewModel))
                If lst IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return lst.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return lst.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Lowercasing both sides makes the prefix match case-insensitive, so a
                        ' filter of "ab" matches a ContactName of "Abbey".
                        Return vmLK.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(
                            Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower) AndAlso
                                Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKCentreViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCentreViewModel))
            ' Detaching from the outgoing collection before the swap keeps it from calling
            ' ListChanged on this object afterwards.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKCentreViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New CentreProxy
        Dim result = Await proxy.CentreLookupAsync(Predicate, UseMaster)
        If result.Success Then
            vmLK = New ObservableCollection(Of LKCentreViewModel)
            For Each item In result.ModelList
                Dim lkVM As New LKCentreViewModel
                lkVM.LKCentreModel = item
                lkVM.ParentCollection = Me
                vmLK.Add(lkVM)
            Next
        Else
            ' A failed lookup still replaces the list with an empty one, so earlier results are
            ' not left showing.
            vmLK = New ObservableCollection(Of LKCentreViewModel)
        End If
        ' vmFilteredLK is derived from vmLK, and the vmLK setter only announces "vmLK", so the
        ' filtered view needs its own notification.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return result
    End Function

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' -1 selects the first shown, unarchived item; other indexes use ElementAtOrDefault,
            ' which gives Nothing when the index is out of range.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Matches on ID against the full list rather than the filtered view.
        Dim item = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        item.LookupChanged("")
    End Sub
End Class
