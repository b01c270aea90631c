' Holds a dated, numbered journal whose lines each pair a value with a debtor.
Imports System.Runtime.Serialization

Namespace ExternalSync
Public Class dtoJournal

    <DataMember()>
    Public Property TransDate As Date

    <DataMember()>
    Public Property TransNo As Integer


    <DataMember()>
    Public Property dtoJournalLineList As List(Of dtoJournalLine)

End Class
End Namespace
