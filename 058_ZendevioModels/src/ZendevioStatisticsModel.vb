' Serializable snapshot of user counts at one moment; every count starts at zero, and the
' alternate-id breakdown is typed Object, so this class does not fix its shape.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ZendevioStatisticsModel
    Inherits BaseModel

    <DataMember> Public Property TimeStamp As Date
    <DataMember> Public Property TotalUserCount As Long = 0
    <DataMember> Public Property LocalUserCount As Long = 0
    <DataMember> Public Property OtherUserCount As Long = 0
    <DataMember> Public Property AlternateIdUserCount As Long = 0
    <DataMember> Public Property AlternateIdUserBreakDown As Object

End Class
