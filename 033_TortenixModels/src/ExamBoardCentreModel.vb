''' <summary>
''' Data-contract model of a centre under an exam board. A new instance gets a fresh GUID key, an
''' empty description, a Guid.Empty board link and Archive False.
''' </summary>
Public Class ExamBoardCentreModel
    Inherits Xperios.Core.ListBaseModel
    Public Sub New()
        _ExamBoardCentre = Guid.NewGuid()
        _ExamBoardCentreDsc = ""
        _ExamBoard = Guid.Empty
        _Archive = False
    End Sub

    <Runtime.Serialization.DataMember()> Public Property ExamBoardCentre As Guid
    <Runtime.Serialization.DataMember()> Public Property ExamBoardCentreDsc As String
    <Runtime.Serialization.DataMember()> Public Property ExamBoard As Guid
    <Runtime.Serialization.DataMember()> Public Property Archive As Boolean
End Class
