' Carries one learning-duration row on a BaseModel subclass, with ID reading LearningDuration for
' ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKLearningDurationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property LearningDuration As Guid

    <DataMember>
    Public Property LearningDurationDsc As String

    ''' <summary>
    ''' Position is a plain Integer with no range check in this class.
    ''' </summary>
    <DataMember>
    Public Property Position As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LearningDuration
        End Get
    End Property
End Class
