' Serializable lookup row for a venue presented as a school, with Name and Town captioned "School
' Name" and "School Town" for data-bound display.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoLiveVenueLookup : Inherits Manager.DataObject.DataObjectLookupRowBase
#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember, DisplayName("School Name")>
    Public Property Name As String

    <DataMember, DisplayName("School Town")>
    Public Property Town As String

#End Region

End Class
