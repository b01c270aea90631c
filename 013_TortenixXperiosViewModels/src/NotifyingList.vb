' Wraps a generic List so that Add, Remove and Clear through this type raise events naming the
' change; calls made through a List(Of T) reference reach the base methods and raise nothing.
Imports Tortenix.Xperios.Core

Public Class NotifyingList(Of [T]) : Inherits List(Of [T])
    Public Event ItemAdded(item As [T])
    Public Event ItemRemoved(item As [T])
    Public Event ListCleared()
    Public Property Name As String = ""

    Public Overloads Sub Add(item As [T])
        MyBase.Add(item)
        RaiseEvent ItemAdded(item)
    End Sub

    Public Overloads Function Remove(item As [T]) As Boolean
        Dim RemoveOk As Boolean = MyBase.Remove(item)

        ' ItemRemoved fires only when an item was found and removed, so removing an absent item is
        ' silent.
        If RemoveOk Then
            RaiseEvent ItemRemoved(item)
        End If

        Return RemoveOk
    End Function

    Public Overloads Sub Clear()
        MyBase.Clear()

        RaiseEvent ListCleared()
    End Sub
End Class
