' Wraps one result page: two counts and the list of PixabayHit items.
Imports System.Runtime.Serialization

Public Class PixabayResponse
    <DataMember>
    Public Property Total As Integer
    <DataMember>
    Public Property TotalHits As Integer
    <DataMember>
    Public Property Hits As List(Of PixabayHit)

    Public Sub New()
        ' A new instance starts with an empty list rather than Nothing.
        Hits = New List(Of PixabayHit)
    End Sub
End Class
