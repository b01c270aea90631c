' Holds lookup view models for vision observation category responses and tracks which one is
' current. LoadLookupItemsAsync fetches models through a data proxy, wraps each one in a view
' model that points back to this collection, replaces vmLK, then selects a default item.
' SetSelected reads from vmFilteredLK, so items must be loaded before selecting.
Imports System.Collections.ObjectModel
Imports Zendevio.Models

''' <summary>Template class to implement selectable collections of Look-up objects.</summary>
Public Class LKVisionObservationCategoryResponseViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Gives Nothing before any load and on any exception. A Nothing from GetFilteredLKList means
    ''' no filter applies, so the full vmLK is returned instead.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionObservationCategoryResponseViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try

                Dim test As IEnumerable(Of LKVisionObservationCategoryResponseViewModel) = GetFilteredLKList()
                If test IsNot Nothing Then Return test

                Return vmLK

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private WithEvents m_vmLK As ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)
    ''' <summary>
    ''' The setter raises a change notice only for vmLK, so code that replaces the list must also
    ''' raise vmFilteredLK, as the loader does.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationCategoryResponseViewModel))
            m_vmLK = value
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs) Handles m_vmLK.CollectionChanged

    End Sub

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 picks the first item that is shown and not archived, or Nothing when none
        ' qualifies. Other values index the filtered list, not vmLK.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And (Not x.Archive)).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub 'SetSelected

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID must match an item in vmLK, because FirstOrDefault yields Nothing otherwise.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim px As New Tortenix.DataProxy.VisionObservationCategoryResponseProxy
        Dim bizR As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKVisionObservationCategoryResponseModel) = Await px.VisionObservationCategoryResponseLookupAsync(Predicate, UseMaster)

        If bizR.Success Then
            vmLK = New ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)
            For Each LKm In bizR.ModelList
                Dim LKvm As New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = LKm, .ParentCollection = Me}
                vmLK.Add(LKvm)
            Next
        Else
            ' A failed reply still leaves an empty collection, so vmLK is never Nothing after
            ' loading.
            vmLK = New ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return bizR
    End Function 'LoadLookupItems

End Class
