' Models one Guid link between an audition and an exam board, in two shapes. The sync class marks
' its three Guids DataMember. The LK class adds Archive and exposes AuditionExamBoard as ID
' through ILKRowBaseModel.
Imports Tortenix.Core

Imports System.Runtime.Serialization

''' <summary>
''' This class has no Archive property, unlike the LK class.
''' </summary>
Public Class syncAuditionExamBoardModel
    Inherits BaseModel

    ' *****************************
    ' Variable Declaration
    ' *****************************

    <DataMember()>
    Public Property AuditionExamBoard As Guid

    <DataMember()>
    Public Property Audition As Guid

    <DataMember()>
    Public Property ExamBoard As Guid

End Class

Public Class LKAuditionExamBoardModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property AuditionExamBoard As Guid

    Public Property Audition As Guid

    Public Property ExamBoard As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionExamBoard
        End Get
    End Property

End Class
