Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One future lesson for a teacher. DiaryID is a fresh Guid on each construction, so an unfilled
''' row is never Guid.Empty. StartDateTime is Nothing until set.
''' </summary>
Public Class Diary_SelectFutureLessonsByTeacherModel
  Inherits ListBaseModel

#Region " Public Properties "

  ''' <summary> Diary ID </summary>
  <DataMember()>
  Public Property DiaryID As Guid = Guid.NewGuid()

  ''' <summary> Time the lesson should last for </summary>
  <DataMember()>
  Public Property Duration As Integer = 0

  ''' <summary> Location where lesson takes place </summary>
  <DataMember()>
  Public Property Location As String = ""

  ''' <summary> Subject of the lesson </summary>
  <DataMember()>
  Public Property Subject As String = ""

  ''' <summary> Time and date the lesson should start </summary>
  <DataMember()>
  Public Property StartDateTime As Date?

  ''' <summary> Type of the diary entry </summary>
  <DataMember()>
  Public Property DiaryEntryType As String = ""

#End Region

End Class
