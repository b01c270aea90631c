' Serializable academic-year record for synchronisation, with the lookup model's fields but
' without its lookup interface, so Archive is a plain property and there is no ID alias.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncAcademicYearModel
    Inherits BaseModel

    <DataMember()>
    Public Property AcademicYear As Guid

    <DataMember()>
    Public Property AcademicYearDsc As String

    <DataMember()>
    Public Property AcademicYearNo As Integer

    <DataMember()>
    Public Property DefaultFirstSession As Date

    <DataMember()>
    Public Property DefaultSessions As Byte

    <DataMember()>
    Public Property DefaultMaxSessions As Integer

    <DataMember()>
    Public Property Archive As Boolean


End Class
