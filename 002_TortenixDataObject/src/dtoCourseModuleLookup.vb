' Describes one course module lookup row that refers by key to its course and to a default
' activity rate.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCourseModuleLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Course Module Description")>
    Property [CourseModuleDsc] As String

    ''' <summary>
    ''' Both keys here are non-nullable Guids, unlike the nullable ID.
    ''' </summary>
    <DataMember()>
    Property [CourseID] As Guid

    <DataMember()>
    Property [DefaultActivityRate] As Guid

#End Region

End Class
