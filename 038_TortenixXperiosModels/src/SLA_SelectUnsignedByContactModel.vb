Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' A model representing an SLA record. With all the required foreign keys populated.
''' </summary>
Public Class SLA_SelectUnsignedByContactModel
    Inherits ListBaseModel

    ''' <summary>
    ''' A fresh Guid per instance; overwrite it when loading a stored record.
    ''' </summary>
    <DataMember()> Public Property SLA As Guid = Guid.NewGuid
    <DataMember()> Public Property ContactID As Guid = Guid.Empty
    <DataMember()> Public Property ContactName As String = ""
    ''' <summary>
    ''' Holds the local time of construction until a real value is assigned.
    ''' </summary>
    <DataMember()> Public Property AgreementDate As Date = Date.Now
    <DataMember()> Public Property ServiceTypeDsc As String = ""
    <DataMember()> Public Property AcademicYear As Guid = Guid.Empty
    <DataMember()> Public Property AcademicYearNo As Integer = 0
    <DataMember()> Public Property ServiceTypeCategory As Byte = 0

End Class
