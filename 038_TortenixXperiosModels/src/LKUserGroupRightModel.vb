' Holds one user group right row, which is a FunctionKey string with three Boolean access flags
' tied to a group through UserGroup. ID returns the row's own UserGroupRight key, not UserGroup.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKUserGroupRightModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    <DataMember()>
    Public Property UserGroupRight As Guid

    <DataMember()>
    Public Property UserGroup As Guid

    <DataMember()>
    Public Property FunctionKey As String

    ''' <summary>
    ''' The three access flags are set independently, and nothing here makes write or execute access
    ''' imply read access.
    ''' </summary>
    <DataMember()>
    Public Property ReadAccess As Boolean

    <DataMember()>
    Public Property WriteAccess As Boolean

    <DataMember()>
    Public Property ExecuteAccess As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return UserGroupRight
        End Get
    End Property
#End Region

End Class
