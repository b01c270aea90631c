' Holds one link between an exam board and a subject, each referenced by Guid, and exposes it
' through ILKRowBaseModel with an Archive flag.
Imports Tortenix.Xperios.Core

Public Class LKExamBoardSubjectModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property ExamBoardSubject As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ExamBoard As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property Subject As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no storage of its own and reads ExamBoardSubject, so changing that key changes ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamBoardSubject
        End Get
    End Property
End Class
