' Holds rows of one type on top of CollectionBase and follows their life cycle. Add marks each row
' Attached and subscribes to its PropertyChanged and RowDeleted events. Removing a row, directly
' or through the row's Delete, detaches it and keeps non-Added rows in DeleteList, from which
' Restore can bring them back. Changes are reported through the overridable OnListChanged hook.
' For serialization, SerializeDataCollection puts deleted rows back into the list, and
' DeSerializeDataCollection splits them out again and re-subscribes the remaining rows.
Imports System.ComponentModel
Imports System.Runtime.Serialization
''' <summary>
''' Base class for a row that will contain a collection of rows, this class is used when you want to nest rows eg. Customer and Orders
''' </summary>
<DataContract()>
Public Class DataObjectRowCollectionBase(Of T As DataObjectRowBase)
    Inherits CollectionBase
    Implements IDisposable
    Implements IComparable(Of T)

    Private isDeserialising As Boolean = False


    <DataMember()>
    Default Public Overloads Property Item(index As Integer) As T
        Get
            ' Goes through List, so CollectionBase's hooks such as OnSetComplete run.
            Return List(index)
        End Get
        Set(ByVal value As T)
            List(index) = value
        End Set
    End Property


    Sub New(list As List(Of T))
        ' Each constructor adds through Add, so rows get Attached and their events are subscribed;
        ' a row already in another collection throws.
        For Each row As T In list
            Add(row)
        Next
    End Sub

    Sub New(list As T())
        For Each row As T In list
            Add(row)
        Next
    End Sub

    Sub New(list As DataObjectCollection(Of T))
        For Each row As T In list
            Add(row)
        Next
    End Sub


    Public Sub New()
    End Sub

    ''' <summary>
    '''  Overrides the add and remove to add events
    ''' </summary>
    Public Overridable Shadows Function Add(ByVal value As T) As Integer
        ' Keeps a row from sitting in two collections at once.
        If value.RowCollectionState = DataObjectRowBase.enumRowCollectionState.Attached Then Throw New Exception("Row is already attached to a list")

        AddHandler value.PropertyChanged, AddressOf PropertyChanged
        AddHandler value.RowDeleted, AddressOf RowDeleted

        Dim ret As Integer = MyBase.List.Add(value)
        ' Set after the list insert, so OnInsertComplete has already reported ItemAdded.
        value.RowCollectionState = DataObjectRowBase.enumRowCollectionState.Attached
        Return ret
    End Function


    Public Overridable Shadows Sub Remove(ByVal value As T)
        RemoveHandler value.PropertyChanged, AddressOf PropertyChanged
        RemoveHandler value.RowDeleted, AddressOf RowDeleted

        ' Triggers OnRemoveComplete, which detaches the row and records it in DeleteList unless it
        ' is Added; a plain Remove of an Unchanged row therefore counts as a delete.
        MyBase.List.Remove(value)
    End Sub


    ''' <summary>
    '''  Restores a row to the collection (previously deleted)
    ''' </summary>
    Public Overridable Sub Restore(value As T)
        ' Restore works only on rows in DeleteList. RowState returns to OriginalRowState, such as
        ' Unchanged or Modified, and Add re-subscribes; Add does not throw because removal set the
        ' row to Detached.
        If DeleteList.Contains(value) Then
            DeleteList.Remove(value)
            value.RowState = value.OriginalRowState
            Add(value)

        Else
            Throw New Exception("Item is not in the deleted list")
        End If
    End Sub


    ''' <summary>
    '''  Sorts the items in the collection
    ''' </summary>
    Public Sub Sort()
        ' Sorts the inner list directly using each row's IComparable, so no CollectionBase hook or
        ' list change is raised.
        Me.InnerList.Sort()
    End Sub


    ''' <summary>
    '''  Handles the row delete
    ''' </summary>
    Private Sub RowDeleted(ByVal sender As Object)
        ' Runs before the row's state becomes Deleted, so OnRemoveComplete still sees the earlier
        ' state when deciding whether to keep it in DeleteList.
        MyBase.List.Remove(CType(sender, T))
    End Sub


    ''' <summary>
    '''  Handles the change of a row
    ''' </summary>
    Private Sub PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Any row property change is reported as ItemChanged with index -1, not the row's
        ' position.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, -1))
    End Sub

    ''' <summary>
    ''' Empty hook; derived classes override it to publish list changes.
    ''' </summary>
    Protected Overridable Sub OnListChanged(e As System.ComponentModel.ListChangedEventArgs)
    End Sub

    Protected Overrides Sub OnClearComplete()
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))

    End Sub


    Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
        Dim val As T = value
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemAdded, index))

    End Sub

    Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
        ' Removals made by DeSerializeDataCollection skip detaching and DeleteList, since those
        ' rows are already listed there.
        If isDeserialising Then Exit Sub

        Dim val As T = value
        val.RowCollectionState = DataObjectRowBase.enumRowCollectionState.Detached
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemDeleted, index))

        ' Add to the delete list (except if a new row)
        If Not val.RowState = DataObjectRowBase.enumRowState.Added Then
            DeleteList.Add(val)
        End If

    End Sub


    Protected Overrides Sub OnSetComplete(index As Integer, oldValue As Object, newValue As Object)
        ' Assigning the same instance again raises nothing; otherwise the new row is reported as
        ' ItemAdded at that index.
        If oldValue Is newValue Then Exit Sub

        Dim val As T = oldValue
        Dim val2 As T = newValue

        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemAdded, index))

    End Sub


    Public Sub ClearDeletedRows()
        ' Rows are collected first because removing inside the For Each would change the list
        ' being enumerated.
        Dim todelete As New List(Of T)
        Dim val As T
        For Each val In MyBase.List
            If val.RowState = DataObjectRowBase.enumRowState.Deleted Then todelete.Add(val)
        Next

        For Each val In todelete
            MyBase.List.Remove(val)
        Next

    End Sub


    Private m_DeleteList As List(Of T) = New List(Of T)
    <DataMember()>
    Public Property DeleteList As List(Of T)
        Get
            ' Recreated on demand because data contract deserialization does not run field
            ' initializers and can leave the field Nothing.
            If m_DeleteList Is Nothing Then m_DeleteList = New List(Of T)
            Return m_DeleteList
        End Get
        Set(ByVal value As List(Of T))
            m_DeleteList = value
        End Set
    End Property


    ''' <summary>
    '''  Copies the delete list back to the collection
    ''' </summary>
    Public Sub SerializeDataCollection()
        For Each obj In DeleteList
            ' Deleted rows re-enter the main list with RowState Deleted, so deserialization can
            ' tell them apart.
            MyBase.List.Add(obj)
        Next
    End Sub


    ''' <summary>
    '''  Copies the serialised collection across
    ''' </summary>
    Public Sub DeSerializeDataCollection()
        Dim Obj As T

        ' Stops OnRemoveComplete from detaching or re-listing the rows removed below.
        isDeserialising = True
        For Each Obj In List
            If Obj.RowState = DataObjectRowBase.enumRowState.Deleted Then
                DeleteList.Add(Obj)
            Else
                ' Event subscriptions are not serialized, so live rows are re-subscribed here.
                AddHandler Obj.RowDeleted, AddressOf RowDeleted
                AddHandler Obj.PropertyChanged, AddressOf PropertyChanged
            End If
        Next

        ' Removed in a second pass so the first loop's enumeration of List is not changed
        ' underneath it.
        For Each Obj In DeleteList
            MyBase.List.Remove(Obj)
        Next

        isDeserialising = False
    End Sub


#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose call so later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Dim Obj As T
                For Each Obj In MyBase.List
                Next

            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Finalization is suppressed after disposing.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Compare ICompare of T
    ''' </summary>
    Public Function CompareTo(other As T) As Integer Implements IComparable(Of T).CompareTo
        Return CompareTo(other)
    End Function
End Class
