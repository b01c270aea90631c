' Pairs a command text with an error message for serialization.
Imports System.Runtime.Serialization


<DataContract()>
Public Class dtoExtactResult

    <DataMember()>
    Public Property CommandText As String

    <DataMember()>
    Public Property ErrorMessage As String

End Class
