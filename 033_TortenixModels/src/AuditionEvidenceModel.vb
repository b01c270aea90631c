' Holds one piece of audition evidence tied to an applicant, with serializable properties and
' constructor defaults so that no string property starts as Nothing.
Imports System
Imports System.Runtime.Serialization

Public Class AuditionEvidenceModel
 Inherits Xperios.Core.ListBaseModel

   Public Sub New()
     ' Each new instance gets a fresh Guid as its own key, while the applicant link stays
     ' Guid.Empty until a caller assigns one.
     Me.AuditionEvidence = Guid.NewGuid()
     Me.AuditionApplicant = Guid.Empty
     Me.AuditionEvidenceDsc = ""
     Me.MediaType = ""
     Me.FileExtension = ""
     Me.LinkURL = ""
     ' Defaults to the local time when the object was constructed.
     Me.DateEvidenceProvided = Date.Now
     Me.Archive = False
   End Sub

   <DataMember()> Public Property AuditionEvidence As Guid
   <DataMember()> Public Property AuditionApplicant As Guid
   <DataMember()> Public Property AuditionEvidenceDsc As String
   <DataMember()> Public Property MediaType As String
   <DataMember()> Public Property FileExtension As String
   <DataMember()> Public Property LinkURL As String
   <DataMember()> Public Property DateEvidenceProvided As Date
   <DataMember()> Public Property Archive As Boolean

End Class
