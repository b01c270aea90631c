' Holds a delegate's pupil, event and name values as a ListBaseModel, plus an optional ContactID
' kept apart in its own region.
Imports System.Runtime.Serialization

Public Class EventDelegate_SelectEvalueesByTeacherModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Contact or login calling method "
    <DataMember>
    Public Property ContactID As System.Guid? = Nothing
#End Region

    <DataMember>
    Public Property [EventDelegate] As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' PupilID is nullable while EventID defaults to Guid.Empty, so an unset pupil reads as
    ''' Nothing.
    ''' </summary>
    <DataMember>
    Public Property [PupilID] As System.Guid? = Nothing
    <DataMember>
    Public Property [EventID] As System.Guid = System.Guid.Empty
    <DataMember>
    Public Property [FirstName] As String = ""
    <DataMember>
    Public Property [LastName] As String = ""
    <DataMember>
    Public Property [EventDsc] As String = ""


End Class
