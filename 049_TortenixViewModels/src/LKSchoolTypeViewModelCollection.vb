' Holds the school-type lookup rows and exposes a filtered, size-capped view of them for pickers.
' LoadLookupItemsAsync fetches models through SchoolTypeProxy, wraps each one in a row view model
' linked back to this collection, replaces vmLK, announces vmFilteredLK and selects a default row.
' vmFilteredLK is recomputed on every read from vmLK, LKFilter and the EnsembleViewModel settings.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class LKSchoolTypeViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
        MyBase.New()
    End Sub


    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKSchoolTypeViewModel)
        Get
            ' Before any load this is Nothing rather than an empty list.
            If vmLK Is Nothing Then Return Nothing

            ' Any exception while filtering, such as a row whose SchoolTypeDsc is Nothing, makes
            ' the property return Nothing.
            Try
                Dim VMList As IEnumerable(Of LKSchoolTypeViewModel) = GetFilteredLKList()

                If Not VMList Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        ' A list from GetFilteredLKList takes priority, is left unmaterialized,
                        ' and is capped to LookupTakeNo.
                        Return VMList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return VMList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Prefix match ignoring case, so an LKFilter of "pri" matches "Primary"
                        ' but not "Reprint".
                        Return vmLK.Where(Function(x) x.SchoolTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.SchoolTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKSchoolTypeViewModel)
    Public Property vmLK As ObservableCollection(Of LKSchoolTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSchoolTypeViewModel))
            ' The handler is detached from the old list before it is attached to the new one, so a
            ' replaced list stops calling ListChanged.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        ' -1 selects the first shown, non-archived row. Any other index is a position in
        ' vmFilteredLK, not in vmLK.
        If Index = -1 Then CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault Else CurrentLKModel = vmFilteredLK(Index)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim Item As LKSchoolTypeViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        ' IDs not present in vmLK are ignored.
        If Item IsNot Nothing Then Item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim L As New SchoolTypeProxy

        Dim Reply As ServerLKModelListReplyContext(Of LKSchoolTypeModel) = Await L.SchoolTypeLookupAsync(Predicate, UseMaster)

        If Not Reply.Success Then
            ' On failure vmLK becomes an empty collection rather than Nothing, and the failed
            ' reply is still returned.
            vmLK = New ObservableCollection(Of LKSchoolTypeViewModel)
        Else
            vmLK = New ObservableCollection(Of LKSchoolTypeViewModel)
            For Each Lk As LKSchoolTypeModel In Reply.ModelList
                vmLK.Add(New LKSchoolTypeViewModel With {.LKSchoolTypeModel = Lk, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")

        ' A default row is selected only when there are rows, so an empty load leaves
        ' CurrentLKModel untouched.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Reply
    End Function

End Class
