' Serializable lookup row for one event add-on, with its description, its Decimal price and a flag
' saying whether it is purchased.
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventAddOnLookup

    Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property AddOnDsc As String

    <DataMember>
    Public Property Price As Decimal

    <DataMember>
    Public Property Purchase As Boolean
#End Region

End Class
