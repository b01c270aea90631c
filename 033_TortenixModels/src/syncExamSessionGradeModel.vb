' Gives two shapes of an exam session grade record, with the same six properties and no logic. The
' first marks each property as a DataMember. The second implements ILKRowBaseModel, with
' ExamSessionGrade as its row ID and an Archive flag.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncExamSessionGradeModel
    Inherits BaseModel

    Public Sub New()
    End Sub

    <DataMember>
    Public Property ExamSessionGrade As Guid
    <DataMember>
    Public Property ExamSession As Guid
    <DataMember>
    Public Property ExamBoardGrade As Guid
    <DataMember>
    Public Property Cost As Decimal
    <DataMember>
    Public Property OfferAccompanist As Boolean
    <DataMember>
    Public Property AccompanistCost As Decimal
End Class
Public Class LKExamSessionGradeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Sub New()
    End Sub

    Property ExamSessionGrade As Guid
    Property ExamSession As Guid
    Property ExamBoardGrade As Guid
    Property Cost As Decimal
    Property OfferAccompanist As Boolean
    Property AccompanistCost As Decimal
    ''' <summary>
    ''' ID is read-only and computed, so ExamSessionGrade is the only way to change it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSessionGrade
        End Get
    End Property
    Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
