' Holds one diary event row for serialization, using the same pattern as the other row classes:
' private fields, getters that return the field, and setters that hand the column name, field and
' value to SetDataValue. Two properties write under column names that differ from their own names:
' CourseModule uses "Module" and DiaryEventDsc uses "ActivityPlanDsc". For the inherited
' DataObjectArchivableRecordCardRowBase, the display text is DiaryEventDsc and the key is
' DiaryEventID, which gets a new Guid on construction. Besides the event's own columns, the class
' carries four activity rate references and a block of recurrence settings, all defaulting to
' empty, zero or Date.MinValue.
Imports System.Runtime.Serialization


''' <summary>
''' Data object used to hold a row from the diary event table.
''' </summary>
<DataContract()>
Public Class dtoDiaryEvent
  Inherits DataObjectArchivableRecordCardRowBase


  ''' <summary>
  ''' The unique identifier of the DiaryEvent.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardID As Guid
    Get
      ' The base class reads the key from the same field as the DiaryEventID getter, so both
      ' always agree.
      Return m_DiaryEventID
    End Get
  End Property

  Public Overrides ReadOnly Property RecordCardIDColumnName As String
    Get
      ' Must stay equal to the literal passed in the DiaryEventID setter, since both name the key
      ' column.
      Return "DiaryEventID"
    End Get
  End Property

  ''' <summary>
  ''' The description of the Diary Event.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardDsc As String
    Get
      ' The display text is whatever DiaryEventDsc holds, "" for a new row. It reads through the
      ' property, so it follows the same field that is written under the "ActivityPlanDsc" column
      ' name.
      Return DiaryEventDsc
    End Get
  End Property


#Region " Member Variable Declarations "

  ''' <summary>
  ''' A fresh Guid is drawn for each constructed instance. DataContractSerializer skips this
  ''' initialiser when reading, leaving the field as Guid.Empty unless the serialized DiaryEventID
  ''' is applied.
  ''' </summary>
  Private m_DiaryEventID As Guid = Guid.NewGuid
  ''' <summary>
  ''' Guid.Empty is the unset value for this and every other reference field below; nothing in this
  ''' class checks that a parent event differs from the event itself.
  ''' </summary>
  Private m_ParentDiaryEventID As Guid = Guid.Empty
  Private m_CourseModule As String = ""
  Private m_VenueContactID As Guid = Guid.Empty
  Private m_BillingContactID As Guid = Guid.Empty
  Private m_Activity As Guid = Guid.Empty
  ''' <summary>
  ''' Backs DiaryEventDsc, whose setter names the column "ActivityPlanDsc", so the field name,
  ''' property name and column name are three different strings.
  ''' </summary>
  Private m_DiaryEventDsc As String = ""
  Private m_ChargeBasis As String = ""
  Private m_BillingType As Guid = Guid.Empty
  Private m_DynamicDuration As Integer = 0
  Private m_CustomerOrderNo As String = ""
  ''' <summary>
  ''' Held as an Integer, not a Boolean, so callers store and compare numbers; it starts at 0.
  ''' </summary>
  Private m_PublishOnLine As Integer = 0
  ''' <summary>
  ''' The four activity rate slots are separate fields and columns, each an independent Guid
  ''' reference starting as Guid.Empty; no ordering or uniqueness among them is enforced here.
  ''' </summary>
  Private m_ActivityRate1 As Guid = Guid.Empty
  Private m_ActivityRate2 As Guid = Guid.Empty
  Private m_ActivityRate3 As Guid = Guid.Empty
  Private m_ActivityRate4 As Guid = Guid.Empty
  Private m_Notes As String = ""
  Private m_YearGroup As String = ""
  ''' <summary>
  ''' Both recurrence dates start at Date.MinValue, the value to compare against when checking
  ''' whether a date was set.
  ''' </summary>
  Private m_RecurrenceStartDate As Date = Date.MinValue
  Private m_RecurrenceEndType As String = ""
  Private m_RecurrenceEndDate As Date = Date.MinValue
  Private m_RecurrenceType As String = ""
  ''' <summary>
  ''' The integer recurrence settings all start at 0, and their setters accept any Integer,
  ''' including negatives; no range is checked in this class.
  ''' </summary>
  Private m_RecurrencePeriod As Integer = 0
  Private m_RecurrenceDayPattern As Integer = 0
  Private m_RecurrenceDay As Integer = 0
  Private m_RecurrenceRepeat As Integer = 0
  Private m_RecurrenceFillType As String = ""
  Private m_RecurrenceSessions As Integer = 0

#End Region

#Region " Data Property declarations "

  ''' <summary>
  ''' DiaryEventID column property
  ''' </summary>
  <DataMember()>
  Public Property DiaryEventID() As Guid
    Get
      Return m_DiaryEventID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("DiaryEventID", m_DiaryEventID, value)
    End Set
  End Property

  ''' <summary>
  ''' ParentDiaryEventID column property
  ''' </summary>
  <DataMember()>
  Public Property ParentDiaryEventID() As Guid
    Get
      Return m_ParentDiaryEventID
    End Get
    Set(value As Guid)
      ' Stores another event's key; the default Guid.Empty leaves the link unset.
      SetDataValue(Of Guid)("ParentDiaryEventID", m_ParentDiaryEventID, value)
    End Set
  End Property

  ''' <summary>
  ''' Module column property
  ''' </summary>
  <DataMember()>
  Public Property CourseModule() As String
    Get
      Return m_CourseModule
    End Get
    Set(value As String)
      ' The column literal here is "Module" while the property is CourseModule, so a lookup by the
      ' property name does not match this column string.
      SetDataValue(Of String)("Module", m_CourseModule, value)
    End Set
  End Property

  ''' <summary>
  ''' VenueContactID column property
  ''' </summary>
  <DataMember()>
  Public Property VenueContactID() As Guid
    Get
      Return m_VenueContactID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("VenueContactID", m_VenueContactID, value)
    End Set
  End Property

  ''' <summary>
  ''' BillingContactID column property
  ''' </summary>
  <DataMember()>
  Public Property BillingContactID() As Guid
    Get
      Return m_BillingContactID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("BillingContactID", m_BillingContactID, value)
    End Set
  End Property

  ''' <summary>
  ''' Activity column property
  ''' </summary>
  <DataMember()>
  Public Property Activity() As Guid
    Get
      Return m_Activity
    End Get
    Set(value As Guid)
      ' Activity holds a single Guid reference, kept separate from the four ActivityRate columns.
      SetDataValue(Of Guid)("Activity", m_Activity, value)
    End Set
  End Property

  ''' <summary>
  ''' ChargeBasis column property
  ''' </summary>
  <DataMember()>
  Public Property ChargeBasis() As String
    Get
      Return m_ChargeBasis
    End Get
    Set(value As String)
      SetDataValue(Of String)("ChargeBasis", m_ChargeBasis, value)
    End Set
  End Property

  ''' <summary>
  ''' BillingType column property
  ''' </summary>
  <DataMember()>
  Public Property BillingType() As Guid
    Get
      Return m_BillingType
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("BillingType", m_BillingType, value)
    End Set
  End Property

  ''' <summary>
  ''' DynamicDuration column property
  ''' </summary>
  <DataMember()>
  Public Property DynamicDuration() As Integer
    Get
      Return m_DynamicDuration
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("DynamicDuration", m_DynamicDuration, value)
    End Set
  End Property

  ''' <summary>
  ''' ActivityPlanDsc column property
  ''' </summary>
  <DataMember()>
  Public Property DiaryEventDsc() As String
    Get
      Return m_DiaryEventDsc
    End Get
    Set(value As String)
      ' Writes under "ActivityPlanDsc", not "DiaryEventDsc". Keep this literal if the property is
      ' renamed, since it is the column name handed to SetDataValue.
      SetDataValue(Of String)("ActivityPlanDsc", m_DiaryEventDsc, value)
    End Set
  End Property

  ''' <summary>
  ''' CustomerOrderNo column property
  ''' </summary>
  <DataMember()>
  Public Property CustomerOrderNo() As String
    Get
      Return m_CustomerOrderNo
    End Get
    Set(value As String)
      SetDataValue(Of String)("CustomerOrderNo", m_CustomerOrderNo, value)
    End Set
  End Property

  ''' <summary>
  ''' PublishOnLine column property
  ''' </summary>
  <DataMember()>
  Public Property PublishOnLine() As Integer
    Get
      Return m_PublishOnLine
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("PublishOnLine", m_PublishOnLine, value)
    End Set
  End Property

  ''' <summary>
  ''' ActivityRate1 column property
  ''' </summary>
  <DataMember()>
  Public Property ActivityRate1() As Guid
    Get
      Return m_ActivityRate1
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("ActivityRate1", m_ActivityRate1, value)
    End Set
  End Property

  ''' <summary>
  ''' ActivityRate2 column property
  ''' </summary>
  <DataMember()>
  Public Property ActivityRate2() As Guid
    Get
      Return m_ActivityRate2
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("ActivityRate2", m_ActivityRate2, value)
    End Set
  End Property

  ''' <summary>
  ''' ActivityRate3 column property
  ''' </summary>
  <DataMember()>
  Public Property ActivityRate3() As Guid
    Get
      Return m_ActivityRate3
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("ActivityRate3", m_ActivityRate3, value)
    End Set
  End Property

  ''' <summary>
  ''' ActivityRate4 column property
  ''' </summary>
  <DataMember()>
  Public Property ActivityRate4() As Guid
    Get
      Return m_ActivityRate4
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("ActivityRate4", m_ActivityRate4, value)
    End Set
  End Property

  ''' <summary>
  ''' Notes column property
  ''' </summary>
  <DataMember()>
  Public Property Notes() As String
    Get
      Return m_Notes
    End Get
    Set(value As String)
      SetDataValue(Of String)("Notes", m_Notes, value)
    End Set
  End Property

  ''' <summary>
  ''' YearGroup column property
  ''' </summary>
  <DataMember()>
  Public Property YearGroup() As String
    Get
      Return m_YearGroup
    End Get
    Set(value As String)
      SetDataValue(Of String)("YearGroup", m_YearGroup, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceStartDate column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceStartDate() As Date
    Get
      Return m_RecurrenceStartDate
    End Get
    Set(value As Date)
      ' Written like every other setter, with no check that the start date comes before
      ' RecurrenceEndDate.
      SetDataValue(Of Date)("RecurrenceStartDate", m_RecurrenceStartDate, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceEndType column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceEndType() As String
    Get
      Return m_RecurrenceEndType
    End Get
    Set(value As String)
      SetDataValue(Of String)("RecurrenceEndType", m_RecurrenceEndType, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceEndDate column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceEndDate() As Date
    Get
      Return m_RecurrenceEndDate
    End Get
    Set(value As Date)
      ' RecurrenceEndDate sits beside RecurrenceEndType, a free-text string; which of the two
      ' applies is not decided in this class.
      SetDataValue(Of Date)("RecurrenceEndDate", m_RecurrenceEndDate, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceType column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceType() As String
    Get
      Return m_RecurrenceType
    End Get
    Set(value As String)
      SetDataValue(Of String)("RecurrenceType", m_RecurrenceType, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrencePeriod column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrencePeriod() As Integer
    Get
      Return m_RecurrencePeriod
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("RecurrencePeriod", m_RecurrencePeriod, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceDayPattern column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceDayPattern() As Integer
    Get
      Return m_RecurrenceDayPattern
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("RecurrenceDayPattern", m_RecurrenceDayPattern, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceDay column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceDay() As Integer
    Get
      Return m_RecurrenceDay
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("RecurrenceDay", m_RecurrenceDay, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceRepeat column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceRepeat() As Integer
    Get
      Return m_RecurrenceRepeat
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("RecurrenceRepeat", m_RecurrenceRepeat, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceFillType column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceFillType() As String
    Get
      Return m_RecurrenceFillType
    End Get
    Set(value As String)
      SetDataValue(Of String)("RecurrenceFillType", m_RecurrenceFillType, value)
    End Set
  End Property

  ''' <summary>
  ''' RecurrenceSessions column property
  ''' </summary>
  <DataMember()>
  Public Property RecurrenceSessions() As Integer
    Get
      Return m_RecurrenceSessions
    End Get
    Set(value As Integer)
      ' The last property follows the same SetDataValue pattern; a new column needs a field, a
      ' DataMember property and its column literal in the same form.
      SetDataValue(Of Integer)("RecurrenceSessions", m_RecurrenceSessions, value)
    End Set
  End Property

#End Region

End Class
