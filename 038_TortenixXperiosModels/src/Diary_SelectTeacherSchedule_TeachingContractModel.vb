' Pairs a teaching contract with its description for serialization; Owner defaults to
' Guid.NewGuid, so each instance starts with its own distinct value.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectTeacherSchedule_TeachingContractModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property Owner As Guid = Guid.NewGuid

    <DataMember>
    Public Property TeachingContract As Guid? = Nothing

    <DataMember>
    Public Property TeacherContractDsc As String = ""

#End Region

End Class
