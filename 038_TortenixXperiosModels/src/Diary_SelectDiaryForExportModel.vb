Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One diary entry for calendar export. DiaryID defaults to a new Guid per instance.
''' StartDateTime stays Nothing unless set, while Duration defaults to 0.
''' </summary>
Public Class Diary_SelectDiaryForExportModel
  Inherits ListBaseModel

#Region " Public Properties "

  ''' <summary> Diary ID </summary>
  <DataMember()>
  Public Property DiaryID As Guid = Guid.NewGuid()

  ''' <summary> Subject of the diary entry </summary>
  <DataMember()>
  Public Property Subject As String = ""

  ''' <summary> Start Date Time of module </summary>
  <DataMember()>
  Public Property StartDateTime As Date?

  ''' <summary> Time the lesson should last for </summary>
  <DataMember()>
  Public Property Duration As Integer = 0

  ''' <summary> Location where lesson takes place </summary>
  <DataMember()>
  Public Property Location As String = ""

#End Region

End Class
