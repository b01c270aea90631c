' Serializable lookup row that names an event period and has an archive flag. Only properties
' marked DataMember travel through the data contract.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventPeriodLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember, DisplayName("Event period")>
    Public Property PeriodDsc As String

    <DataMember>
    Public Property Archive As Boolean

#End Region

End Class
