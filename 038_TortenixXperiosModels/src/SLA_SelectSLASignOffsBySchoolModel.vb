' Holds one SLA sign-off row deriving from ListBaseModel, with each property a data member
' carrying a default.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' A model representing an SLA record. With all the required foreign keys populated.
''' </summary>
Public Class SLA_SelectSLASignOffsBySchoolModel
    Inherits ListBaseModel

    ''' <summary>
    ''' RowNumber, like ServiceType and AgreementSigned, is nullable and starts as Nothing, so check
    ''' HasValue before reading Value.
    ''' </summary>
    <DataMember()> Public Property RowNumber As Long? = Nothing
    ''' <summary>
    ''' Starts as Guid.Empty rather than a new Guid, so an unassigned SLA compares equal to
    ''' Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property SLA As Guid = Guid.Empty
    <DataMember()> Public Property AcademicYearNo As Integer = 0
    <DataMember()> Public Property Status As String = ""
    <DataMember()> Public Property PONumber As String = ""
    <DataMember()> Public Property ServiceType As Guid? = Nothing
    <DataMember()> Public Property AcademicYear As Guid = Guid.Empty
    <DataMember()> Public Property AgreementDate As Date = Date.Now
    <DataMember()> Public Property AgreementSigned As Date? = Nothing
    <DataMember()> Public Property ServiceTypeDsc As String = ""
    <DataMember()> Public Property ServiceTypeCategory As Byte = 0
    <DataMember()> Public Property SignedBy As String = Nothing

End Class
