' Serializable hire or loan header with party names, agreement dates and notes. KnownType
' registers dtoResourceHireLoanAssignment with the serializer, as assignments are nested under
' each requirement.
Imports System.Runtime.Serialization

<DataContract(), KnownType(GetType(dtoResourceHireLoanAssignment))>
Partial Public Class dtoResourceHireLoan
<DataMember()> Public Property HireID As Guid
<DataMember()> Public Property IsHire As Boolean
<DataMember()> Public Property HireType As String
<DataMember()> Public Property HirerName As String
<DataMember()> Public Property TeacherName As String
<DataMember()> Public Property PupilName As String
''' <summary>
''' The agreement dates are nullable, so any of them can be left unrecorded.
''' </summary>
<DataMember()> Public Property DateSignedHireAgreement As Date?
<DataMember()> Public Property DatePrintHireAgreement As Date?
<DataMember()> Public Property DateHireAgreementEnds As Date?
<DataMember()> Public Property HireNotes As String
''' <summary>
''' Created as an empty list with each instance, so callers can add requirements without a null
''' check.
''' </summary>
<DataMember()> Public Property ResourceHireLoanRequirements As New List(Of dtoResourceHireLoanRequirement)

End Class
