' Holds one dated FTE figure for a teacher. Each instance gets a fresh Guid key and the current
' date and time, and TeacherID stays empty until a parent sets it.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class TeacherFTEModel
  Inherits ListBaseModel


#Region " Properties "
  <DataMember> Public Property TeacherFTE As Guid
  <DataMember> Public Property TeacherID As Guid
  <DataMember> Public Property FTEDate As Date
  <DataMember> Public Property FTE As Single

#End Region 'Properties

#Region " Constructors "

  Public Sub New()

    MyBase.New()

    TeacherFTE = Guid.NewGuid
    TeacherID = Guid.Empty
    FTEDate = Now
    FTE = 0

  End Sub

#End Region 'Constructors

End Class
