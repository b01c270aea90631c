' Reports whether a process succeeded and, in ErrorList, the messages it gathered.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoProcessResult

    <DataMember()> Public Property Successful As Boolean

    <DataMember()> Public Property ErrorList As List(Of String) = New List(Of String)

End Class
