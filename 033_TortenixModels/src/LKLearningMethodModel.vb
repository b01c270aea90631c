' Lookup row for learning methods holding a Guid key, a description and an archive flag, usable
' through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKLearningMethodModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property LearningMethod As Guid
    Public Property LearningMethodDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' Read-only alias of LearningMethod; set that property to change ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LearningMethod
        End Get
    End Property
#End Region

End Class
