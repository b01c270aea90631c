' Describes one serializable rights entry that ties a user group to a function key, with separate
' read, write and execute flags.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' UserGroupRightModel Class
''' </summary>
''' <remarks>
''' Tasks: 2036
''' </remarks>
Public Class UserGroupRightModel
    Inherits ListBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property UserGroupRight As Guid

    <DataMember>
    Public Property UserGroup As Guid

    <DataMember>
    Public Property FunctionKey As String

    <DataMember>
    Public Property ReadAccess As Boolean

    <DataMember>
    Public Property WriteAccess As Boolean

    <DataMember>
    Public Property ExecuteAccess As Boolean

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        ' Each new entry gets its own random key, while the group stays Guid.Empty and every flag
        ' is False, so no access is granted until set.
        UserGroupRight = Guid.NewGuid
        UserGroup = Guid.Empty
        FunctionKey = ""
        ReadAccess = False
        WriteAccess = False
        ExecuteAccess = False

    End Sub

#End Region

End Class
