' Serializable lookup row pairing a debtor letter record ID with the date of the letter.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoDebtorsLettersLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> Public Property LetterDate As DateTime
End Class
