' Holds one diary pupil row for serialization, using the same field, getter and SetDataValue
' setter pattern as the other row classes. The inherited DataObjectArchivableRecordCardRowBase
' receives DiaryPupilID as the key, "DiaryPupilID" as its column name and SessionNo as the display
' text. DiaryEventID and PupilPathID are Guid columns named like the key columns of the diary
' event and pupil path rows, so a pupil row can be matched to both by value. All column properties
' carry DataMember; the three overrides do not.
Imports System.Runtime.Serialization


''' <summary>
''' Data object used to hold a row from the diary pupil table.
''' </summary>
<DataContract()>
Public Class dtoDiaryPupil
  Inherits DataObjectArchivableRecordCardRowBase


  ''' <summary>
  ''' The unique identifier of the Diary Pupil.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardID As Guid
    Get
      ' Same field as the DiaryPupilID getter, so the key and the property always agree.
      Return m_DiaryPupilID
    End Get
  End Property
  Public Overrides ReadOnly Property RecordCardIDColumnName As String
    Get
      ' Must match the literal the DiaryPupilID setter passes to SetDataValue.
      Return "DiaryPupilID"
    End Get
  End Property

  ''' <summary>
  ''' The description of the Diary Pupil.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardDsc As String
    Get
      ' SessionNo as text, for example "2" for session 2 and "0" for a new row; equal session
      ' numbers give equal text.
      Return SessionNo.ToString
    End Get
  End Property


#Region " Member Variable Declarations "

  ''' <summary>
  ''' A new Guid is drawn for each constructed instance. DataContractSerializer bypasses this
  ''' initialiser when reading, so the field is Guid.Empty until the serialized DiaryPupilID is
  ''' applied through the setter.
  ''' </summary>
  Private m_DiaryPupilID As Guid = Guid.NewGuid
  ''' <summary>
  ''' Guid.Empty marks every unset reference field below.
  ''' </summary>
  Private m_DiaryEventID As Guid = Guid.Empty
  Private m_PupilPathID As Guid = Guid.Empty
  Private m_SessionNo As Integer = 0
  Private m_SessionMakeUpNo As Integer = 0
  ''' <summary>
  ''' Offset and Duration are plain Integers starting at 0, with no unit or range enforced here.
  ''' </summary>
  Private m_Offset As Integer = 0
  Private m_Duration As Integer = 0
  Private m_ContactID As Guid = Guid.Empty
  ''' <summary>
  ''' BillingStatus is stored as an Integer code; this class does not limit it to particular values.
  ''' </summary>
  Private m_BillingStatus As Integer = 0
  Private m_Notes As Integer = 0
  Private m_RegisterKey As Guid = Guid.Empty
  Private m_PupilBillingPeriod As Guid = Guid.Empty
  Private m_TeachingGroup As Integer = 0
  Private m_Assessment As Guid = Guid.Empty
  Private m_Subject As Guid = Guid.Empty
  Private m_ActivityRate As Guid = Guid.Empty
  Private m_Debtor As Guid = Guid.Empty
  Private m_Remission As Guid = Guid.Empty
  Private m_Subsidy As Guid = Guid.Empty
  ''' <summary>
  ''' UnaccompaniedLeaver and RequiresAssessment are Integers rather than Booleans, so they start at
  ''' 0 and accept any number.
  ''' </summary>
  Private m_UnaccompaniedLeaver As Integer = 0
  ''' <summary>
  ''' Free-text fields start as "" rather than Nothing.
  ''' </summary>
  Private m_PreviousExperience As String = ""
  Private m_StartingLevel As String = ""
  Private m_RequiresAssessment As Integer = 0
  Private m_CoachRoute As Guid = Guid.Empty
  Private m_CoachRouteStop As Guid = Guid.Empty

#End Region

#Region " Data Property declarations "

  ''' <summary>
  ''' DataMember sits on the property, so DataContractSerializer reads and writes through the getter
  ''' and setter, and deserialized values pass through SetDataValue.
  ''' </summary>
  <DataMember()>
  Public Property DiaryPupilID() As Guid
    Get
      Return m_DiaryPupilID
    End Get
    Set(value As Guid)
      ' The column name, backing field and new value go to SetDataValue; the field is not assigned
      ' here directly.
      SetDataValue(Of Guid)("DiaryPupilID", m_DiaryPupilID, value)
    End Set
  End Property

  <DataMember()>
  Public Property DiaryEventID() As Guid
    Get
      Return m_DiaryEventID
    End Get
    Set(value As Guid)
      ' Holds the key of a diary event row; the column literal matches the key column name used by
      ' dtoDiaryEvent.
      SetDataValue(Of Guid)("DiaryEventID", m_DiaryEventID, value)
    End Set
  End Property

  <DataMember()>
  Public Property PupilPathID() As Guid
    Get
      Return m_PupilPathID
    End Get
    Set(value As Guid)
      ' Holds a pupil path key; the class does not check that the path and the event relate to
      ' each other.
      SetDataValue(Of Guid)("PupilPathID", m_PupilPathID, value)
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
  Public Property Offset() As Integer
    Get
      Return m_Offset
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("Offset", m_Offset, value)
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
  Public Property ContactID() As Guid
    Get
      Return m_ContactID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("ContactID", m_ContactID, value)
    End Set
  End Property

  <DataMember()>
  Public Property BillingStatus() As Integer
    Get
      Return m_BillingStatus
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("BillingStatus", m_BillingStatus, value)
    End Set
  End Property

  <DataMember()>
  Public Property Notes() As Integer
    Get
      Return m_Notes
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("Notes", m_Notes, value)
    End Set
  End Property

  <DataMember()>
  Public Property RegisterKey() As Guid
    Get
      Return m_RegisterKey
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("RegisterKey", m_RegisterKey, value)
    End Set
  End Property

  <DataMember()>
  Public Property PupilBillingPeriod() As Guid
    Get
      Return m_PupilBillingPeriod
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("PupilBillingPeriod", m_PupilBillingPeriod, value)
    End Set
  End Property

  <DataMember()>
  Public Property TeachingGroup() As Integer
    Get
      Return m_TeachingGroup
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("TeachingGroup", m_TeachingGroup, value)
    End Set
  End Property

  <DataMember()>
  Public Property Assessment() As Guid
    Get
      Return m_Assessment
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("Assessment", m_Assessment, value)
    End Set
  End Property

  <DataMember()>
  Public Property Subject() As Guid
    Get
      Return m_Subject
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("Subject", m_Subject, value)
    End Set
  End Property

  <DataMember()>
  Public Property ActivityRate() As Guid
    Get
      Return m_ActivityRate
    End Get
    Set(value As Guid)
      ' A single activity rate reference, unlike the four numbered slots on a diary event row.
      SetDataValue(Of Guid)("ActivityRate", m_ActivityRate, value)
    End Set
  End Property

  <DataMember()>
  Public Property Debtor() As Guid
    Get
      Return m_Debtor
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("Debtor", m_Debtor, value)
    End Set
  End Property

  <DataMember()>
  Public Property Remission() As Guid
    Get
      Return m_Remission
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("Remission", m_Remission, value)
    End Set
  End Property

  <DataMember()>
  Public Property Subsidy() As Guid
    Get
      Return m_Subsidy
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("Subsidy", m_Subsidy, value)
    End Set
  End Property

  <DataMember()>
  Public Property UnaccompaniedLeaver() As Integer
    Get
      Return m_UnaccompaniedLeaver
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("UnaccompaniedLeaver", m_UnaccompaniedLeaver, value)
    End Set
  End Property

  <DataMember()>
  Public Property PreviousExperience() As String
    Get
      Return m_PreviousExperience
    End Get
    Set(value As String)
      SetDataValue(Of String)("PreviousExperience", m_PreviousExperience, value)
    End Set
  End Property

  <DataMember()>
  Public Property StartingLevel() As String
    Get
      Return m_StartingLevel
    End Get
    Set(value As String)
      SetDataValue(Of String)("StartingLevel", m_StartingLevel, value)
    End Set
  End Property

  <DataMember()>
  Public Property RequiresAssessment() As Integer
    Get
      Return m_RequiresAssessment
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("RequiresAssessment", m_RequiresAssessment, value)
    End Set
  End Property

  <DataMember()>
  Public Property CoachRoute() As Guid
    Get
      Return m_CoachRoute
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("CoachRoute", m_CoachRoute, value)
    End Set
  End Property

  <DataMember()>
  Public Property CoachRouteStop() As Guid
    Get
      Return m_CoachRouteStop
    End Get
    Set(value As Guid)
      ' CoachRouteStop is stored independently of CoachRoute; nothing here checks that the stop
      ' lies on the route.
      SetDataValue(Of Guid)("CoachRouteStop", m_CoachRouteStop, value)
    End Set
  End Property

#End Region

End Class
