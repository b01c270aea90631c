' Defines serializable data contracts for teacher reports and per-teacher report counts.
' Properties marked DataMember are serialized; Total is calculated each time it is read.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoTeacherReport
    <DataMember()> Public Property tblPupilProvision As Models.tblPupilProvision
    <DataMember()> Public Property AuthorTeacherID As Guid
    <DataMember()> Public Property TeacherIDs As List(Of Guid)

    <DataMember()> Public Property PupilFirstName As String
    <DataMember()> Public Property PupilLastName As String
    <DataMember()> Public Property PupilGender As String
    <DataMember()> Public Property ActivityPlanDsc As String
    <DataMember()> Public Property DisciplineDsc As String
End Class

#Region "Managers Module Classes, used to return lists from the Manager Modules"

<DataContract()>
Public Class dtoTeacherReportStats
    <DataMember()> Public Property TeacherID As Guid
    <DataMember()> Public Property WithTeacher As Integer
    <DataMember()> Public Property WithManager As Integer
    <DataMember()> Public Property Authorised As Integer
    <DataMember()> Public Property Published As Integer
    ''' <summary>
    ''' Total has no DataMember, so it is not serialized and is recalculated on each read, e.g.
    ''' 2+1+0+3 gives 6.
    ''' </summary>
    Public ReadOnly Property Total As Integer
        Get
            Return WithTeacher + WithManager + Authorised + Published
        End Get
    End Property

End Class

#End Region
