Imports System.Runtime.Serialization

''' <summary>
''' A hire (tblHire) as the Hire proxy reads it and HireViewModel edits it. It holds the fields of
''' syncHireModel; AdditionalInformationXML carries _Read and _Reading flags, as it loads on first
''' read, and a _Modified flag, as it is saved only when written.
''' </summary>
Public Class HireModel
    Inherits Xperios.Core.ListBaseModel

#Region "Model Properties"

    <DataMember>
    Public Property HireID As Guid = Guid.NewGuid

    <DataMember>
    Public Property ApplicationDate As Date

    <DataMember>
    Public Property AcceptedDate As Date?

    <DataMember>
    Public Property CancelledDate As Date?

    <DataMember>
    Public Property ServiceType As Guid

    <DataMember>
    Public Property HireType As String = ""

    <DataMember>
    Public Property HireNotes As String = ""

    <DataMember>
    Public Property AdditionalInformationForm As Guid?

    <DataMember>
    Public Property AdditionalInformationXML As String = ""
    <DataMember>
    Public Property AdditionalInformationXML_Modified As Boolean = False
    <DataMember>
    Public Property AdditionalInformationXML_Read As Boolean = False
    <DataMember>
    Public Property AdditionalInformationXML_Reading As Boolean = False

    <DataMember>
    Public Property ResourceGroup As Guid

    <DataMember>
    Public Property Quantity As Integer

    <DataMember>
    Public Property Booker As Guid?

    <DataMember>
    Public Property HirerID As Guid

    <DataMember>
    Public Property PupilID As Guid?

    <DataMember>
    Public Property ApplyVAT As Boolean

    <DataMember>
    Public Property ActivityRate As Guid?

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property Tags As String = ""

#End Region

End Class
