' Holds a pupil's identity, address and contact fields for DataContract serialization, with a
' display name built from the name parts.
Imports System.Runtime.Serialization

Namespace ExternalSync
<DataContract()>
Public Class dtoPupil
    <DataMember()> Public Property PupilId As Guid
    <DataMember()> Public Property PupilNo As Integer
    <DataMember()> Public Property FirstName As String
    <DataMember()> Public Property LastName As String

    ''' <summary>
    ''' Not a DataMember, so it is rebuilt on each read and never serialized; FirstName Nothing with
    ''' LastName Smith gives " Smith" with a leading space.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Return $"{FirstName} {LastName}"
        End Get
    End Property
    <DataMember()> Public Property AddressLine1 As String
    <DataMember()> Public Property AddressLine2 As String
    <DataMember()> Public Property County As String
    <DataMember()> Public Property Town As String
    <DataMember()> Public Property PostCode As String
    <DataMember()> Public Property Parent1ContactLandLine1 As String

    <DataMember()> Public Property LandLine1 As String
    ''' <summary>
    ''' CurrentSchoolID and DOB may be Nothing, so check HasValue first.
    ''' </summary>
    <DataMember()> Public Property CurrentSchoolID As Nullable(Of Guid)
    <DataMember()> Public Property DOB As Nullable(Of Date)


End Class
End Namespace
