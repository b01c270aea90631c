' Links one subject to one exam session by Guid.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class ExamSessionSubjectModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property ExamSessionSubject As Guid
    <DataMember>
    Public Property ExamSession As Guid
    <DataMember>
    Public Property Subject As Guid


    Public Sub New()
        MyBase.New
        ' A fresh identifier is generated per instance, and both links stay Guid.Empty until
        ' assigned.
        ExamSessionSubject = Guid.NewGuid
        ExamSession = Guid.Empty
        Subject = Guid.Empty
    End Sub


End Class
