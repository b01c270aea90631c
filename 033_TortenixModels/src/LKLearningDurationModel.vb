' Lookup row for learning durations with a description, a position number and an archive flag,
' reachable through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKLearningDurationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property LearningDuration As Guid
    Public Property LearningDurationDsc As String
    Public Property Position As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' ID returns the LearningDuration key, so both always hold the same Guid.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LearningDuration
        End Get
    End Property
#End Region

End Class
