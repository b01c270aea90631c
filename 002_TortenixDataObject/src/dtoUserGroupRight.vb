' Data contract row that grants one user group read, write and execute access for one function
' key. Each getter returns its private backing field as stored. Each setter hands the property
' name, the backing field and the new value to SetDataValue from the base row class instead of
' assigning the field itself.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoUserGroupRight
    Inherits Tortenix.Manager.DataObject.DataObjectRowBase

    ''' <summary>
    ''' Write these backing fields only through the property setters; a direct assignment bypasses
    ''' the SetDataValue call.
    ''' </summary>
    Private m_UserGroup As Guid
    <DataMember()>
    Public Property UserGroup() As Guid
        Get
            Return m_UserGroup
        End Get
        Set(ByVal value As Guid)
            ' The literal passed here is the property's own name, so renaming the property also
            ' means renaming this string.
            SetDataValue("UserGroup", m_UserGroup, value)
        End Set
    End Property

    Private m_FunctionKey As String
    <DataMember()>
    Public Property FunctionKey() As String
        Get
            Return m_FunctionKey
        End Get
        Set(ByVal value As String)
            SetDataValue("FunctionKey", m_FunctionKey, value)
        End Set
    End Property

    Private m_ReadAccess As Boolean
    <DataMember()>
    Public Property ReadAccess() As Boolean
        Get
            Return m_ReadAccess
        End Get
        Set(ByVal value As Boolean)
            ' The three access flags are independent Booleans, so granting write access does not
            ' imply read access.
            SetDataValue("ReadAccess", m_ReadAccess, value)
        End Set
    End Property

    Private m_WriteAccess As Boolean
    <DataMember()>
    Public Property WriteAccess() As Boolean
        Get
            Return m_WriteAccess
        End Get
        Set(ByVal value As Boolean)
            SetDataValue("WriteAccess", m_WriteAccess, value)
        End Set
    End Property

    Private m_ExecuteAccess As Boolean
    <DataMember()>
    Public Property ExecuteAccess() As Boolean
        Get
            Return m_ExecuteAccess
        End Get
        Set(ByVal value As Boolean)
            SetDataValue("ExecuteAccess", m_ExecuteAccess, value)
        End Set
    End Property

End Class
