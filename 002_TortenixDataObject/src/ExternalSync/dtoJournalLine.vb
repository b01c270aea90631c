' One journal line, posting a value against the nested debtor.
Imports System.Runtime.Serialization

Namespace ExternalSync
<DataContract()>
Public Class dtoJournalLine

    <DataMember()>
    Public Property TransValue As Decimal


    <DataMember()>
    Public Property dtoDebtor As dtoDebtor

End Class
End Namespace
