' Base row for transactions whose ID and date are filled in when an instance is made. TransID gets
' a fresh random Guid and TransDate the local time.
Imports System.ServiceModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()> _
Public Class dtoTransBase
    Inherits DataObjectRowBase

    Private m_TransID As Guid = System.Guid.NewGuid()
    Private m_TransDate As Date = Now

    Public Sub New()
        MyBase.new()
    End Sub

    <DataMember()> _
    Public Property TransID As Guid
        Get
            Return m_TransID
        End Get
        Set(ByVal Value As Guid)
            ' Goes through the inherited SetDataValue with the property name and backing field, as
            ' TransDate does, instead of writing the field directly.
            SetDataValue(NameOf(TransID), m_TransID, Value)
        End Set
    End Property

    <DataMember()> _
    Public Property TransDate As Date
        Get
            Return m_TransDate
        End Get
        Set(ByVal Value As Date)
            SetDataValue(NameOf(TransDate), m_TransDate, Value)
        End Set
    End Property

End Class
