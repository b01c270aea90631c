' Carries a diary user across a data contract, pairing the tblDiaryUser entity with venue details
' and a task result identifier.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models

<DataContract()> Partial Public Class dtoDiaryUser
	Inherits DataObjectRowBase

   <DataMember()> Public Property VenueDsc As String
   <DataMember()> Public Property VenueContactID As Guid?
   <DataMember()> Public Property tblDiaryUser As tblDiaryUser

   <DataMember()> Public Property TaskResult As Guid?

End Class
