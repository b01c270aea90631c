Imports Tortenix.Core

''' <summary>
''' Lookup row of UserGroupRight as the data proxy's local table holds it; the field names match
''' syncUserGroupRightModel.
''' </summary>
Public Class LKUserGroupRightModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property UserGroupRight As Guid

    Public Property UserGroup As Guid

    Public Property FunctionKey As String

    Public Property ReadAccess As Boolean

    Public Property WriteAccess As Boolean

    Public Property ExecuteAccess As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return UserGroupRight
        End Get
    End Property

End Class
