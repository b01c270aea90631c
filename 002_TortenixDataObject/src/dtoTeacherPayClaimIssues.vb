' Describes one issue found in a teacher's pay claim: the diary user, teacher, lesson, session
' number and session date. Every setter goes through the base class's SetDataValue with the
' property name and its backing field.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Public Class dtoTeacherPayClaimIssues
        Inherits DataObjectRowBase

  Private m_DiaryUserID As Guid
  Private m_TeacherName As String
  Private m_LessonName As String
  Private m_SessionNo As Byte
  Private m_SessionDate As Date

  ''' <summary>
  ''' Defaults are assigned through the properties and not the fields, so each starting value also
  ''' passes through SetDataValue, and the strings start empty instead of Nothing.
  ''' </summary>
  Public Sub New()
    Me.DiaryUserID = System.Guid.Empty
    Me.TeacherName = ""
    Me.SessionDate = System.DateTime.MinValue
    Me.SessionNo = 0
    Me.LessonName = ""
  End Sub

  <DataMember()>
  Public Property DiaryUserID() As Guid
    Get
      Return m_DiaryUserID
    End Get
    Set(ByVal value As Guid)
      MyBase.SetDataValue(Of Guid)("DiaryUserID", m_DiaryUserID, value)
    End Set
  End Property

  <DataMember()>
  Public Property TeacherName() As String
    Get
      Return m_TeacherName
    End Get
    Set(ByVal value As String)
      MyBase.SetDataValue(Of String)("TeacherName", m_TeacherName, value)
    End Set
  End Property

  <DataMember()>
  Public Property LessonName() As String
    Get
      Return m_LessonName
    End Get
    Set(ByVal value As String)
      MyBase.SetDataValue(Of String)("LessonName", m_LessonName, value)
    End Set
  End Property

  ''' <summary>
  ''' Byte holds only 0 to 255, so a larger or negative value from a caller overflows when
  ''' converted.
  ''' </summary>
  <DataMember()>
  Public Property SessionNo() As Byte
    Get
      Return m_SessionNo
    End Get
    Set(ByVal value As Byte)
      MyBase.SetDataValue(Of Byte)("SessionNo", m_SessionNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property SessionDate() As Date
    Get
      Return m_SessionDate
    End Get
    Set(ByVal value As Date)
      MyBase.SetDataValue(Of Date)("SessionDate", m_SessionDate, value)
    End Set
  End Property

End Class
