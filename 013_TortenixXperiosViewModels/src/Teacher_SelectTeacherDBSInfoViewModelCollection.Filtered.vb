Imports Tortenix.Xperios.Models

Partial Public Class Teacher_SelectTeacherDBSInfoViewModelCollection

    ''' <summary>
    ''' The rows of the list as the base's FilteredViewModelList reads them, which the DBS list
    ''' screen also empties (Clear) and fills again from the rows the server returns (Load).
    ''' </summary>
    Public Shadows ReadOnly Property FilteredViewModelList As FilteredTeacherList
        Get
            Return New FilteredTeacherList(Me)
        End Get
    End Property

    Public Class FilteredTeacherList
        Implements IEnumerable(Of Object)

        Private ReadOnly m_Collection As Teacher_SelectTeacherDBSInfoViewModelCollection

        Public Sub New(Collection As Teacher_SelectTeacherDBSInfoViewModelCollection)
            m_Collection = Collection
        End Sub

        ''' <summary>
        ''' Every row of the list goes.
        ''' </summary>
        Public Sub Clear()
            m_Collection.VmList.Clear()
        End Sub

        ''' <summary>
        ''' A row for each model, as GetItemsAsync loads them; the list is then shown again with
        ''' its last row current.
        ''' </summary>
        Public Sub Load(ModelList As IEnumerable(Of Teacher_SelectTeacherDBSInfoModel))
            For Each Item As Teacher_SelectTeacherDBSInfoModel In ModelList
                m_Collection.Add(Item)
            Next
            m_Collection.RaisePropertyChanged("VmList")
            m_Collection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Object) Implements IEnumerable(Of Object).GetEnumerator
            Return DirectCast(m_Collection, ListBaseViewModelCollection(Of Teacher_SelectTeacherDBSInfoViewModel)).FilteredViewModelList.GetEnumerator()
        End Function

        Private Function GetObjectEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Class
