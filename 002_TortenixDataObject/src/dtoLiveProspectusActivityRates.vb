' Editable data-contract row for one prospectus activity rate: a description, a rate Guid, a rate
' number and notes. Each getter returns its private backing field directly, while each setter goes
' through the base SetDataValue with the property name as a string. Unlike the lookup rows, it has
' no Serializable attribute.
Imports System.Runtime.Serialization

<DataContract>
Public Class dtoLiveProspectusActivityRates : Inherits Manager.DataObject.DataObjectRowBase

#Region " Properties "

    Private m_ActivityRateDsc As String
    <DataMember()>
    Public Property ActivityRateDsc As String
        Get
            Return m_ActivityRateDsc
        End Get
        Set(value As String)
            ' The name passed here is a plain string the compiler does not check, so renaming the
            ' property means updating this literal too.
            SetDataValue("ActivityRateDsc", m_ActivityRateDsc, value)
        End Set
    End Property

    Private m_ActivityRate As Guid
    <DataMember()>
    Public Property ActivityRate As Guid
        Get
            Return m_ActivityRate
        End Get
        Set(value As Guid)
            SetDataValue("ActivityRate", m_ActivityRate, value)
        End Set
    End Property

    Private m_ActivityRateNo As Integer
    <DataMember()>
    Public Property ActivityRateNo As Integer
        Get
            Return m_ActivityRateNo
        End Get
        Set(value As Integer)
            SetDataValue("ActivityRateNo", m_ActivityRateNo, value)
        End Set
    End Property

    Private m_ActivityRateNotes As String
    <DataMember()>
    Public Property ActivityRateNotes As String
        Get
            Return m_ActivityRateNotes
        End Get
        Set(value As String)
            SetDataValue("ActivityRateNotes", m_ActivityRateNotes, value)
        End Set
    End Property

#End Region

End Class
