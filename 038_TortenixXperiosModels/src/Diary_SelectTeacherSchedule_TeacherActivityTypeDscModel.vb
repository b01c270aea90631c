' Holds one teacher activity-type entry for serialization; its nullable members start as Nothing,
' so an unset duration or contract differs from zero or Guid.Empty.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectTeacherSchedule_TeacherActivityTypeDscModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property Owner As Guid = Guid.NewGuid

    <DataMember>
    Public Property TeacherActivityTypeDsc As String = ""

    <DataMember>
    Public Property PPA As Single? = Nothing

    <DataMember>
    Public Property TeachingContract As Guid? = Nothing

    <DataMember>
    Public Property TotalDuration As Integer? = Nothing

#End Region

End Class
