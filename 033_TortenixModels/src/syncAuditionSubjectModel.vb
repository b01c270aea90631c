' Carries one audition-subject link for serialization: its own key plus the Audition and Subject
' Guids it joins.
Imports System
Imports System.Runtime.Serialization
Public Class syncAuditionSubjectModel : Inherits Tortenix.Xperios.Core.BaseModel

  Public Sub New()
    MyBase.New
  End Sub

#Region "Sync"
  <DataMember>
  Public Property AuditionSubject As Guid
#End Region

#Region "Tortenix"
  <DataMember>
  Public Property Audition As Guid
  <DataMember>
  Public Property Subject As Guid
#End Region

End Class
