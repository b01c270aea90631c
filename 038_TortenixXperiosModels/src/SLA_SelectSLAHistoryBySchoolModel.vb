' Holds one SLA row deriving from ListBaseModel; every property is a data member with a default,
' so a new instance is usable before values are assigned.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' A model representing an SLA record. With all the required foreign keys populated.
''' </summary>
Public Class SLA_SelectSLAHistoryBySchoolModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Defaults to a newly generated Guid, so each new instance starts with its own SLA value.
    ''' </summary>
    <DataMember()> Public Property SLA As Guid = Guid.NewGuid
    <DataMember()> Public Property AcademicYearNo As Integer = 0
    <DataMember()> Public Property Status As String = ""
    <DataMember()> Public Property PONumber As String = ""
    <DataMember()> Public Property ServiceType As Guid = Guid.Empty
    <DataMember()> Public Property AcademicYear As Guid = Guid.Empty
    <DataMember()> Public Property AgreementDate As Date = Date.Now
    <DataMember()> Public Property AgreementSigned As Date? = Nothing
    <DataMember()> Public Property ServiceTypeDsc As String = ""
    <DataMember()> Public Property ServiceTypeCategory As Byte = 0
    ''' <summary>
    ''' Defaults to Nothing, unlike the other strings here, so check it before use.
    ''' </summary>
    <DataMember()> Public Property SignedBy As String = Nothing

End Class
