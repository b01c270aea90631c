' Carries a faculty's key, description and Archive flag with DataMember tags, without
' LKFacultyModel's ID property.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core

Public Class syncFacultyModel
    Inherits BaseModel

    <DataMember()>
    Public Property Faculty() As Guid
    <DataMember()>
    Public Property FacultyDsc() As String
    <DataMember()>
    Public Property Archive() As Boolean

End Class
