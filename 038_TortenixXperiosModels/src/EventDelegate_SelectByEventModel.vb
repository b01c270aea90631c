' Holds a delegate's status, pupil name, contact details and dates as a ListBaseModel, with
' defaults set by property initialisers.
Imports System.Runtime.Serialization

Public Class EventDelegate_SelectByEventModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property [Status] As String = ""

    <DataMember>
    Public Property [EventDelegate] As System.Guid = System.Guid.Empty
    <DataMember>
    Public Property [PupilFirstName] As String = ""
    <DataMember>
    Public Property [PupilLastName] As String = ""
    <DataMember>
    Public Property [DOB] As Date? = Nothing
    <DataMember>
    Public Property [ParentGuardianEmail] As String = Nothing
    <DataMember>
    Public Property [ParentGuardianMobile] As String = Nothing
    <DataMember>
    Public Property [PupilID] As System.Guid = System.Guid.Empty
    <DataMember>
    Public Property [FinishDate] As Date? = Nothing

End Class
