' Serves as a lookup list of workflow item view models that can be loaded, filtered and given a
' current selection. LoadLookupItemsAsync fetches models through the proxy and wraps each one in a
' view model that points back to this collection. It then replaces VMLK, optionally auto-selects
' an item and announces the change to VMFilteredLK. SetSelectedAsync reads from VMFilteredLK, so
' selection follows the current filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

'This will be used for the lookup
Public Class LKVisionWorkflowItemViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Collection of filtered items?"
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionWorkflowItemViewModel)
        Get

            ' A 36-character filter with a dash at position 8 is treated as an ID string and
            ' matched exactly against each item's ID, bypassing GetFilteredLKList.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Me.VMLK IsNot Nothing Then
                Return Me.VMLK.Where(Function(x As LKVisionWorkflowItemViewModel) x.ID.ToString() = Me.LKFilter)
            Else
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    Dim filteredItems As IEnumerable(Of LKVisionWorkflowItemViewModel) = Me.GetFilteredLKList()

                    ' A Nothing result from GetFilteredLKList means no filtering applies, so the
                    ' whole list is returned. Any exception while filtering yields Nothing.
                    If filteredItems IsNot Nothing Then
                        Return filteredItems
                    Else
                        Return Me.VMLK
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property
#End Region

#Region "Collection of ViewModel LKValue"
    Private m_vmLK As ObservableCollection(Of LKVisionWorkflowItemViewModel)

    Public Property VMLK As ObservableCollection(Of LKVisionWorkflowItemViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionWorkflowItemViewModel))
            ' Detaching from the outgoing collection keeps ListChanged from staying subscribed to
            ' a list that has been replaced.
            If (Me.m_vmLK IsNot Nothing) Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value

            If (Me.m_vmLK IsNot Nothing) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            MyBase.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
#End Region

#Region "Support for enabling re-loading of modified items."
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim foundItem As LKVisionWorkflowItemViewModel
        ' FirstOrDefault gives Nothing when no item has this ID, so unknown IDs are silently
        ' ignored.
        foundItem = Me.VMLK.Where(Function(x As LKVisionWorkflowItemViewModel) x.ID = ID).FirstOrDefault()
        If foundItem IsNot Nothing Then
            foundItem.LookupChanged("")
        End If
    End Sub
#End Region

#Region "Load lookup items async,  vm collection method"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim retVal As ServerReplyContext
        'get the async load from our proxy
        Dim result As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel)

        result = Await New VisionWorkflowItemProxy().VisionWorkflowItemLookupAsync(Predicate)

        If (result.Success) Then
            Me.VMLK = New ObservableCollection(Of LKVisionWorkflowItemViewModel)
            For Each vmItem As LKVisionWorkflowItemModel In result.ModelList
                Me.VMLK.Add(New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = vmItem, .ParentCollection = Me})
            Next
        Else
            ' A failed load still installs an empty collection, so bound views show no items
            ' rather than stale ones. The reply is returned either way.
            Me.VMLK = New ObservableCollection(Of LKVisionWorkflowItemViewModel)
        End If
        If (Me.AutoSelect AndAlso Me.VMLK.Count > 0) Then
            Await Me.SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed and has no setter, so its listeners must be notified explicitly
        ' after VMLK is rebuilt.
        Me.RaisePropertyChanged("VMFilteredLK")

        retVal = result
        Return retVal

    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 selects the first filtered item that is shown and not archived. If none
        ' qualifies, Nothing is passed on.
        If (Index = -1) Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault())
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class
