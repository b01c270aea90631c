' Carries one assessment record to the mobile teacher client: an identifier, a code, two 16-bit
' values, each limited to -32768 through 32767, and an archive flag.
Namespace Live.Teacher.Mobile.Models
<Runtime.Serialization.DataContract()>
Public Class dtoAssessmentMobile
    <Runtime.Serialization.DataMember()> Public Property ID As Guid
    <Runtime.Serialization.DataMember()> Public Property AssessmentCode As String
    <Runtime.Serialization.DataMember()> Public Property AssessmentValue As Int16
    <Runtime.Serialization.DataMember()> Public Property NQEQUIV As Int16
    <Runtime.Serialization.DataMember()> Public Property Archive As Boolean
End Class
End Namespace
