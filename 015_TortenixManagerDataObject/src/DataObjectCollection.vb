Imports System.Runtime.Serialization
''' <summary>
''' Collection of data object rows held by a data object (eg. a note and its attachments); rows that are
''' removed go to the delete list so that they can be sent back with the parent row.
''' </summary>
<DataContract()>
Public Class DataObjectCollection(Of T As DataObjectRowBase)
    Inherits DataObjectRowCollectionBase(Of T)

    Public Sub New()
    End Sub

    Sub New(list As List(Of T))
        MyBase.New(list)
    End Sub
End Class
