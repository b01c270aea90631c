' Serializable record of one resource assigned to a hire or loan, with its identifiers and type
' description.
Imports System.Runtime.Serialization

<DataContract()>
Partial Public Class dtoResourceHireLoanAssignment
  <DataMember()> Public Property ResourceID As Guid
  <DataMember()> Public Property RefID As String
  <DataMember()> Public Property SerialNo As String
  <DataMember()> Public Property ResourceTypeDsc As String

  ''' <summary>
  ''' Provided, Returned and ReturnDue are all nullable, so an assignment can exist before any of
  ''' these dates is known.
  ''' </summary>
  <DataMember()> Public Property Provided As Date?
  <DataMember()> Public Property Returned As Date?

  <DataMember()> Public Property ReturnDue As Date?

End Class
