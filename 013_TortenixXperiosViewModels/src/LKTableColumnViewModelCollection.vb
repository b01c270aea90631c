Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Collections.ObjectModel
Public Class LKTableColumnViewModelCollection
    Inherits LKBaseViewModelCollection


    Private m_vmLK As ObservableCollection(Of LKTableColumnViewModel)
    Public Sub New()

    End Sub
#Region "Properties"
    ''' <summary>
    ''' Gets a refined list of the LKList depending on what the LKFilter property criteria has been set to with an underlying UserCode check
    ''' </summary>
    ''' <returns>Observable Collection for the LKs Refined</returns>
    ReadOnly Property VMFilteredLK As IEnumerable(Of LKTableColumnViewModel)
        Get
            Dim LKList As IEnumerable(Of LKTableColumnViewModel)
            ' A 36-character filter with a dash at index 8 has the layout of a Guid string
            ' (8-4-4-4-12), so it is matched against item IDs instead of text. Guid.ToString()
            ' gives lowercase hex, which is why the filter is lowercased before comparing.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                LKList = VMLK.Where(Function(x As LKTableColumnViewModel) x.ID.ToString() = LKFilter.ToLower())
            Else

                ' Any failure while filtering yields Nothing rather than an exception, so callers
                ' binding to this property must handle Nothing.
                Try
                    If VMLK Is Nothing Then
                        LKList = Nothing
                    Else
                        Dim LookupValueList As IEnumerable(Of LKTableColumnViewModel) = GetFilteredLKList()
                        ' Nothing from GetFilteredLKList means no filter applies, so the full list
                        ' is returned.
                        If LookupValueList IsNot Nothing Then
                            LKList = LookupValueList
                        Else
                            LKList = VMLK
                        End If
                    End If
                Catch ex As Exception
                    LKList = Nothing
                End Try
            End If
            Return LKList

        End Get
    End Property
    ''' <summary>
    ''' Contains the underlying Lookups with the base properties of the Lookup Code and Description
    ''' </summary>
    ''' <returns>Observable Collection for the LK View Models</returns>
    Property VMLK As ObservableCollection(Of LKTableColumnViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTableColumnViewModel))
            ' Unhook the old collection before replacing it; otherwise it keeps calling
            ' ListChanged and holds this instance through its event.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "Handlers"
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Sets Index to -1 to automatically select from the resulting refined results:
    ''' This method will set the Index if on the refined list from zero to the length of the refined list.
    ''' </summary>
    ''' <param name="Index"></param>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first visible, non-archived item of the filtered list, or Nothing
            ' when there is none.
            CurrentLKModel = VMFilteredLK.Where(Function(x As LKTableColumnViewModel) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' The index refers to the filtered list, not VMLK.
            CurrentLKModel = VMFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with this ID is refreshed.
        VMLK?.Where(Function(LK As LKTableColumnViewModel) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

#End Region

#Region "Lookup Methods"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim Reply As ServerLKModelListReplyContext(Of LKTableColumnModel)
        Reply = Await New TableColumnProxy().TableColumnLookupAsync(Predicate)

        If Reply.Success = False Then
            ' A failed load still replaces the list with an empty one, so items from an earlier
            ' load never remain.
            VMLK = New ObservableCollection(Of LKTableColumnViewModel)
        Else
            ' Items are added after VMLK is assigned, so each Add goes through the
            ' CollectionChanged handler hooked by the setter.
            VMLK = New ObservableCollection(Of LKTableColumnViewModel)
            For Each LK As LKTableColumnModel In Reply.ModelList
                VMLK.Add(
                    New LKTableColumnViewModel With {
                        .LKTableColumnModel = LK,
                        .ParentCollection = Me}
                    )
            Next
        End If


        ' Auto-select runs only when items exist and before the filtered notification, so bound
        ' views see the selection together with the new list.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then SetSelected(-1)

        ' VMFilteredLK is computed and has no setter, so its change must be raised here after VMLK
        ' is replaced.
        RaisePropertyChanged("VMFilteredLK")

        ' The reply is returned whether or not it succeeded; callers check Success.
        Return Reply

    End Function

#End Region

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
