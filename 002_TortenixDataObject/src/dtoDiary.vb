' Holds one diary session as a serializable record built on the shared record-card base class. The
' base class reads the record's key, its key column name and a short display text through three
' overridden read-only properties. Every writable property passes its changes to the inherited
' SetDataValue helper rather than assigning its field directly.
#Region " Imports "

Imports System
Imports System.Data.Common
Imports System.Runtime.Serialization

#End Region

#Region "dtoDiary"

''' <summary>
''' Only members marked DataMember are serialized; the three record-card overrides are worked out
''' from other members and are not sent on their own.
''' </summary>
<DataContract()>
Public Class dtoDiary
    Inherits DataObjectArchivableRecordCardRowBase

#Region " Class Level Variables "

    ''' <summary>
    ''' Each instance built in code starts with a newly generated key until DiaryID is assigned;
    ''' data contract deserialization does not run field initializers, so a received instance takes
    ''' its key from the serialized DiaryID instead.
    ''' </summary>
    Private m_DiaryID As Guid = Guid.NewGuid
    Private m_SessionNo As Integer = 0
    Private m_SessionMakeUpNo As Integer = 0
    Private m_StartDateTime As Date = Date.MinValue
    Private m_Duration As Integer = 0
    Private m_ChargeableDuration As Integer = 0
    Private m_BillingStatus As String = ""
    ''' <summary>
    ''' Guid is a value type, so these four references read as Guid.Empty, not Nothing, until
    ''' assigned; in the same way StartDateTime reads as Date.MinValue.
    ''' </summary>
    Private m_DiaryEventID As Guid = Guid.Empty
    Private m_CentreRoom As Guid = Guid.Empty
    Private m_TaskResult As Guid = Guid.Empty
    Private m_ProvisionPeriod As Guid = Guid.Empty
    Private m_Notes As String = ""

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Returns the same field as DiaryID, so the base class and callers always see one key value.
    ''' </summary>
    Public Overrides ReadOnly Property RecordCardID As Guid
        Get
            Return m_DiaryID
        End Get
    End Property

    ''' <summary>
    ''' Equals the name the DiaryID setter passes to SetDataValue, which pairs the key value with
    ''' its column name.
    ''' </summary>
    Public Overrides ReadOnly Property RecordCardIDColumnName As String
        Get
            Return "DiaryID"
        End Get
    End Property

    ''' <summary>
    ''' The display text is the session number alone: SessionNo 12 gives "12", and a record whose
    ''' SessionNo was never set gives "0".
    ''' </summary>
    Public Overrides ReadOnly Property RecordCardDsc As String
        Get
            Return Me.SessionNo.ToString
        End Get
    End Property

    <DataMember()>
    Public Property DiaryID As Guid
        Get
            Return m_DiaryID
        End Get
        Set(value As Guid)
            ' Each setter passes its own property name, its backing field and the new value to the
            ' base helper, so every change goes through one base member. If a property is renamed,
            ' its name string must be changed to match.
            SetDataValue(Of Guid)("DiaryID", m_DiaryID, value)
        End Set
    End Property

    <DataMember()>
    Public Property SessionNo() As Integer
        Get
            Return m_SessionNo
        End Get
        Set(value As Integer)
            SetDataValue(Of Integer)("SessionNo", m_SessionNo, value)
        End Set
    End Property

    <DataMember()>
    Public Property SessionMakeUpNo() As Integer
        Get
            Return m_SessionMakeUpNo
        End Get
        Set(value As Integer)
            SetDataValue(Of Integer)("SessionMakeUpNo", m_SessionMakeUpNo, value)
        End Set
    End Property

    <DataMember()>
    Public Property StartDateTime() As Date
        Get
            Return m_StartDateTime
        End Get
        Set(value As Date)
            SetDataValue(Of Date)("StartDateTime", m_StartDateTime, value)
        End Set
    End Property

    <DataMember()>
    Public Property Duration() As Integer
        Get
            Return m_Duration
        End Get
        Set(value As Integer)
            SetDataValue(Of Integer)("Duration", m_Duration, value)
        End Set
    End Property

    <DataMember()>
    Public Property ChargeableDuration() As Integer
        Get
            Return m_ChargeableDuration
        End Get
        Set(value As Integer)
            SetDataValue(Of Integer)("ChargeableDuration", m_ChargeableDuration, value)
        End Set
    End Property

    <DataMember()>
    Public Property BillingStatus() As String
        Get
            Return m_BillingStatus
        End Get
        Set(value As String)
            SetDataValue(Of String)("BillingStatus", m_BillingStatus, value)
        End Set
    End Property

    <DataMember()>
    Public Property DiaryEventID As Guid
        Get
            Return m_DiaryEventID
        End Get
        Set(value As Guid)
            SetDataValue(Of Guid)("DiaryEventID", m_DiaryEventID, value)
        End Set
    End Property

    <DataMember()>
    Public Property CentreRoom() As Guid
        Get
            Return m_CentreRoom
        End Get
        Set(value As Guid)
            SetDataValue(Of Guid)("CentreRoom", m_CentreRoom, value)
        End Set
    End Property

    <DataMember()>
    Public Property TaskResult() As Guid
        Get
            Return m_TaskResult
        End Get
        Set(value As Guid)
            SetDataValue(Of Guid)("TaskResult", m_TaskResult, value)
        End Set
    End Property

    <DataMember()>
    Public Property ProvisionPeriod() As Guid
        Get
            Return m_ProvisionPeriod
        End Get
        Set(value As Guid)
            SetDataValue(Of Guid)("ProvisionPeriod", m_ProvisionPeriod, value)
        End Set
    End Property

    <DataMember()>
    Public Property Notes() As String
        Get
            Return m_Notes
        End Get
        Set(value As String)
            SetDataValue(Of String)("Notes", m_Notes, value)
        End Set
    End Property

#End Region

End Class

#End Region
