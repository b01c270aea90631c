' Prices one exam board grade within one exam session: the grade's Cost, whether an accompanist is
' offered and at what AccompanistCost, plus ExamBoardGradeDsc and ExamBoardName strings.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExamSessionGradeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property ExamSessionGrade As Guid
    <DataMember()>
    Public Property ExamSession As Guid
    <DataMember()>
    Public Property ExamBoardGrade As Guid
    <DataMember()>
    Public Property Cost As Decimal
    <DataMember()>
    Public Property OfferAccompanist As Boolean
    <DataMember()>
    Public Property AccompanistCost As Decimal
    <DataMember()>
    Public Property ExamBoardGradeDsc As String
    <DataMember()>
    Public Property ExamBoardName As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel reads the ExamSessionGrade key as ID, the same key
    ''' LKExamSessionApplicantModel stores in its ExamSessionGrade property.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSessionGrade
        End Get
    End Property
End Class
