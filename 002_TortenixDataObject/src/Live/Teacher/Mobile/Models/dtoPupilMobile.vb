' Carries a pupil's personal, medical and contact details to the mobile client, with up to two
' parent records nested as their own data contracts. The nested parents and every string may be
' Nothing, and so may DOB.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoPupilMobile


    <DataMember()>
    Public Property ID As Guid

    <DataMember()>
    Public Property FirstName As String

    <DataMember()>
    Public Property LastName As String

    <DataMember()>
    Public Property Gender As String

    <DataMember()>
    Public Property DOB As DateTime?

    <DataMember()>
    Public Property SEN As String

    <DataMember()>
    Public Property MedicalNotes As String

    <DataMember()>
    Public Property DietaryNeeds As String

    <DataMember()>
    Public Property EmergencyContactNo As String

    <DataMember()>
    Public Property MobileNo As String


    <DataMember()>
    Public Property dtoParentMobile1 As dtoParentMobile

    <DataMember()>
    Public Property dtoParentMobile2 As dtoParentMobile

    ''' <summary>
    ''' Nullable, as on dtoParentMobile, so a pupil need not carry one.
    ''' </summary>
    <DataMember()>
    Public Property ZendevioContactID As Guid?


End Class
End Namespace
