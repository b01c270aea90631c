' A server reply carrying a list of models, created empty so callers can add to it at once, plus a
' free Tag object and a next link.
Imports System.Runtime.Serialization
Imports System.Collections.Generic

<DataContract>
Public Class ServerModelListReplyContext(Of T As IBaseModel)
    Inherits ServerReplyContext

    Public Sub New()
        ModelList = New List(Of T)
    End Sub

    <DataMember>
    Public Property ModelList As List(Of T)

    <DataMember>
    Public Property Tag As Object

    ''' <summary>
    ''' OData v4 Next Item
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property NextLink As String

End Class
