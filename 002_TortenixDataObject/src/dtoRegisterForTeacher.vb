' Represents one register row for a teacher's diary activity: its start time, duration, task
' result, a confirmed flag, session and make-up numbers, and the plan and contact names. Every
' setter passes the property name, backing field and new value to the base class's SetDataValue,
' the only place a new value can reach the field. The class itself carries no DataContract
' attribute, unlike most types beside it.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Public Class dtoRegisterForTeacher
  Inherits DataObjectRowBase

  ''' <summary>
  ''' No field has an initializer, so a new row starts with Guid.Empty ids, zero numbers, False, and
  ''' Nothing for both strings instead of empty text.
  ''' </summary>
  Private m_DiaryTeacherActivityID As Guid
  Private m_StartDateTime As DateTime
  Private m_Duration As Integer
  Private m_TaskResult As Guid
  Private m_Confirmed As Boolean
  Private m_SessionNo As Short
  Private m_SessionMakeUpNo As Short
  Private m_ActivityPlanDsc As String
  Private m_ContactName As String

  <DataMember()>
  Public Property DiaryTeacherActivityID() As Guid
    Get
      Return m_DiaryTeacherActivityID
    End Get
    Set(ByVal value As Guid)
      MyBase.SetDataValue(Of Guid)("DiaryTeacherActivityID", m_DiaryTeacherActivityID, value)
    End Set
  End Property

  ''' <summary>
  ''' The property is typed Date while the field and the generic argument use DateTime, and in
  ''' Visual Basic these are the same type.
  ''' </summary>
  <DataMember()>
  Public Property StartDateTime() As Date
    Get
      Return m_StartDateTime
    End Get
    Set(value As Date)
      MyBase.SetDataValue(Of DateTime)("StartDateTime", m_StartDateTime, value)
    End Set
  End Property

  <DataMember()>
  Public Property Duration() As Integer
    Get
      Return m_Duration
    End Get
    Set(value As Integer)
      MyBase.SetDataValue(Of Integer)("Duration", m_Duration, value)
    End Set
  End Property

  <DataMember()>
  Public Property TaskResult() As Guid
    Get
      Return m_TaskResult
    End Get
    Set(value As Guid)
      MyBase.SetDataValue(Of Guid)("TaskResult", m_TaskResult, value)
    End Set
  End Property

  <DataMember()>
  Public Property Confirmed() As Boolean
    Get
      Return m_Confirmed
    End Get
    Set(value As Boolean)
      MyBase.SetDataValue(Of Boolean)("Confirmed", m_Confirmed, value)
    End Set
  End Property

  ''' <summary>
  ''' Short limits session numbers to the range −32768 through 32767, so a wider value from a caller
  ''' overflows on conversion.
  ''' </summary>
  <DataMember()>
  Public Property SessionNo() As Short
    Get
      Return m_SessionNo
    End Get
    Set(value As Short)
      MyBase.SetDataValue(Of Short)("SessionNo", m_SessionNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property SessionMakeUpNo() As Short
    Get
      Return m_SessionMakeUpNo
    End Get
    Set(value As Short)
      MyBase.SetDataValue(Of Short)("SessionMakeUpNo", m_SessionMakeUpNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property ActivityPlanDsc() As String
    Get
      Return m_ActivityPlanDsc
    End Get
    Set(value As String)
      MyBase.SetDataValue(Of String)("ActivityPlanDsc", m_ActivityPlanDsc, value)
    End Set
  End Property

  <DataMember()>
  Public Property ContactName() As String
    Get
      Return m_ContactName
    End Get
    Set(value As String)
      MyBase.SetDataValue(Of String)("ContactName", m_ContactName, value)
    End Set
  End Property


End Class
