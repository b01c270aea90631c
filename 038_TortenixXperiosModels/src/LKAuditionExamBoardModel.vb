Imports Tortenix.Xperios.Core

''' <summary>
''' Pairs an audition with an exam board. Both keys are plain Guid and read Guid.Empty if never set.
''' </summary>
Public Class LKAuditionExamBoardModel : Inherits BaseModel : Implements ILKRowBaseModel

    Public Sub New()
        'default parameterless constructor for deserialisation
    End Sub

    'this NEEDS to be implemented with the individual ID field for the row when the interface Is implemented.
Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Link row key, never Audition or ExamBoard.
            Return AuditionExamBoard
        End Get
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionExamBoard As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property Audition As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ExamBoard As Guid
    ''' <summary>
    ''' No DataMember attribute here.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
