' Carries one learning-method row, a LearningMethod Guid and its LearningMethodDsc text, on a
' BaseModel subclass; ID reads LearningMethod and Archive stays outside the DataMember set.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKLearningMethodModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property LearningMethod As Guid

    <DataMember>
    Public Property LearningMethodDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LearningMethod
        End Get
    End Property

End Class
