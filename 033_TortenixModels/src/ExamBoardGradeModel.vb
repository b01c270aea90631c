''' <summary>
''' Data-contract model of a grade under an exam board. A new instance gets a fresh GUID key, an
''' empty description, a Guid.Empty board link and Archive False.
''' </summary>
Public Class ExamBoardGradeModel
    Inherits Xperios.Core.ListBaseModel
    Public Sub New()
        _ExamBoardGrade = Guid.NewGuid()
        _ExamBoardGradeDsc = ""
        _ExamBoard = Guid.Empty
        _Archive = False
    End Sub

    <Runtime.Serialization.DataMember()> Public Property ExamBoardGrade As Guid
    <Runtime.Serialization.DataMember()> Public Property ExamBoardGradeDsc As String
    <Runtime.Serialization.DataMember()> Public Property ExamBoard As Guid
    <Runtime.Serialization.DataMember()> Public Property Archive As Boolean
End Class
