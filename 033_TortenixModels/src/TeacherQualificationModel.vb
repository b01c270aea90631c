' Holds one qualification description for a teacher. Each instance gets a fresh Guid key, an empty
' description and an empty TeacherID until TeacherModel.AddTeacherQualification sets it.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class TeacherQualificationModel
  Inherits ListBaseModel


#Region " Properties "
  <DataMember> Public Property TeacherQualification As Guid
  <DataMember> Public Property TeacherID As Guid
  <DataMember> Public Property QualificationDsc As String

#End Region 'Properties

#Region " Constructors "

  Public Sub New()

    MyBase.New()

    TeacherQualification = Guid.NewGuid
    TeacherID = Guid.Empty
    QualificationDsc = ""

  End Sub

#End Region 'Constructors

End Class
