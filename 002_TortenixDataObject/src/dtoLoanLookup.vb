' Holds one loan row for lookup lists: its identifier, description and archive flag, each marked
' as a data contract member for serialisation.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoLoanLookup
    Inherits DataObjectLookupRowBase

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property LoanDsc As String

    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

End Class
