' Data contract row that links one user to one user group. Each Guid setter passes its property
' name, backing field and new value to SetDataValue from the base row class.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoUserRight
    Inherits Tortenix.Manager.DataObject.DataObjectRowBase

    Private m_UserID As Guid
    <DataMember()>
    Public Property UserID() As Guid
        Get
            Return m_UserID
        End Get
        Set(ByVal value As Guid)
            ' The name string must change along with the property if the property is renamed.
            SetDataValue("UserID", m_UserID, value)
        End Set
    End Property

    Private m_UserGroup As Guid
    <DataMember()>
    Public Property UserGroup() As Guid
        Get
            Return m_UserGroup
        End Get
        Set(ByVal value As Guid)
            SetDataValue("UserGroup", m_UserGroup, value)
        End Set
    End Property

End Class
