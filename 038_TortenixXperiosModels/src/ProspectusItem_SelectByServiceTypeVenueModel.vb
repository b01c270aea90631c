' Holds one prospectus item row as a flat set of public properties, each marked DataMember for
' System.Runtime.Serialization, on top of ListBaseModel. It has no methods: whoever fills the list
' assigns the values, whoever consumes it reads them, and each property keeps its declared default
' until then.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ProspectusItem_SelectByServiceTypeVenueModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property ActivityGroupDsc As String = Nothing
    <DataMember>
    Public Property ActivityGroup As Guid? = Nothing
    <DataMember>
    Public Property Title As String = ""
    <DataMember>
    Public Property DescriptionDetail As String = ""
    <DataMember>
    Public Property ProspectusItem As Guid = Guid.Empty
    <DataMember>
    Public Property MaximumFrequencyUnit As Integer = 0
    <DataMember>
    Public Property MinimumFrequencyUnit As Integer = 0
    <DataMember>
    Public Property AgeFrom As Byte = 0
    <DataMember>
    Public Property AgeTo As Byte = 0
    <DataMember>
    Public Property TeacherID As Guid? = Nothing
    <DataMember>
    Public Property Frequency As Byte = 0
    <DataMember>
    Public Property ActivityRate1 As Guid? = Nothing
    <DataMember>
    Public Property TeacherApprovalRequired As Boolean = False
    <DataMember>
    Public Property Term1Sessions As Integer = 0
    <DataMember>
    Public Property Term2Sessions As Integer = 0
    <DataMember>
    Public Property Term3Sessions As Integer = 0
    <DataMember>
    Public Property Term4Sessions As Integer = 0
    <DataMember>
    Public Property Term5Sessions As Integer = 0
    <DataMember>
    Public Property Term6Sessions As Integer = 0
    <DataMember>
    Public Property StartDateOption As Byte = 0
    <DataMember>
    Public Property Prospectus As Guid? = Nothing
    <DataMember>
    Public Property ProspectusDsc As String = Nothing
    <DataMember>
    Public Property ActivityDsc As String = ""
    <DataMember>
    Public Property Activity As Guid = Guid.Empty
    <DataMember>
    Public Property ActivityRateChargeBasis As String = Nothing
    <DataMember>
    Public Property FirstName As String = Nothing
    <DataMember>
    Public Property LastName As String = Nothing
    <DataMember>
    Public Property MoreInfoURL As String = ""
    <DataMember>
    Public Property PurchaseNotes As String = ""
    <DataMember>
    Public Property ActivityRate1Dsc As String = Nothing

#End Region

End Class
