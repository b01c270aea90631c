' Extends a generic List so that Add, Remove and Clear on this type raise both their own item
' events and the standard INotifyCollectionChanged event that bound views listen to. A widening
' conversion builds a new list from an ObservableCollection's items.
Imports Tortenix.Xperios.Core

Public Class NotifyingList(Of [T]) : Inherits List(Of [T])
    Implements System.Collections.Specialized.INotifyCollectionChanged
    Public Event CollectionChanged As System.Collections.Specialized.NotifyCollectionChangedEventHandler Implements System.Collections.Specialized.INotifyCollectionChanged.CollectionChanged
    Public Event ItemAdded(item As [T])
    Public Event ItemRemoved(item As [T])
    Public Event ListCleared()
    Public Property Name As String = ""

    ''' <summary>V5 hands its lists a new ObservableCollection; the list takes its items.</summary>
    Public Shared Widening Operator CType(Items As System.Collections.ObjectModel.ObservableCollection(Of [T])) As NotifyingList(Of [T])
        Dim List As New NotifyingList(Of [T])
        ' Nothing converts to an empty list; AddRange is the base method, so filling the new list
        ' raises no events.
        If Items IsNot Nothing Then List.AddRange(Items)
        Return List
    End Operator

    Public Overloads Sub Add(item As [T])
        MyBase.Add(item)
        RaiseEvent ItemAdded(item)
        ' The Add arguments carry the item but no index.
        RaiseEvent CollectionChanged(Me, New System.Collections.Specialized.NotifyCollectionChangedEventArgs(System.Collections.Specialized.NotifyCollectionChangedAction.Add, item))
    End Sub

    Public Overloads Function Remove(item As [T]) As Boolean
        Dim RemoveOk As Boolean = MyBase.Remove(item)

        If RemoveOk Then
            RaiseEvent ItemRemoved(item)
            ' Like ItemRemoved, this fires only when the item was actually removed.
            RaiseEvent CollectionChanged(Me, New System.Collections.Specialized.NotifyCollectionChangedEventArgs(System.Collections.Specialized.NotifyCollectionChangedAction.Remove, item))
        End If

        Return RemoveOk
    End Function

    Public Overloads Sub Clear()
        MyBase.Clear()

        RaiseEvent ListCleared()
        ' Clear reports Reset instead of listing the removed items, which are already gone after
        ' MyBase.Clear.
        RaiseEvent CollectionChanged(Me, New System.Collections.Specialized.NotifyCollectionChangedEventArgs(System.Collections.Specialized.NotifyCollectionChangedAction.Reset))
    End Sub
End Class
