' Editable data-contract row that pairs a prospectus activity description with its Guid. It
' derives from DataObjectRowBase rather than the lookup base, and each setter passes the property
' name, backing field and new value to SetDataValue.
Imports System.Runtime.Serialization

<DataContract>
Public Class dtoLiveProspectusActivities : Inherits Manager.DataObject.DataObjectRowBase

#Region " Properties "

    Private m_ActivityDsc As String
    <DataMember()>
    Public Property ActivityDsc As String
        Get
            Return m_ActivityDsc
        End Get
        Set(value As String)
            ' This string literal is not checked by the compiler, so it must be kept equal to the
            ' property name by hand.
            SetDataValue("ActivityDsc", m_ActivityDsc, value)
        End Set
    End Property

    Private m_ProspectusActivityID As Guid
    <DataMember()>
    Public Property ProspectusActivityID As Guid
        Get
            Return m_ProspectusActivityID
        End Get
        Set(value As Guid)
            SetDataValue("ProspectusActivityID", m_ProspectusActivityID, value)
        End Set
    End Property

#End Region

End Class
