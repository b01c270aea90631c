' Carries an activity type code and its description as a serializable lookup row.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoActivityTypeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    ''' <summary>
    ''' The lowercase name still overrides the base ID because Visual Basic names are
    ''' case-insensitive.
    ''' </summary>
    <DataMember()>
    Public Overrides Property id As Guid?
    <DataMember()>
    <DisplayName("Activity Type")>
    Public Property ActivityType As String
    <DataMember()>
    <DisplayName("Activity Type Descripton")>
    Public Property ActivityTypeDsc As String
End Class
