' Serializable, method-free record that adds prospectus, activity, rate, teacher and term-session
' fields to ListBaseModel. Integers default to 0, flags to False and optional identifiers to
' Nothing. ProspectusItem starts at Guid.Empty rather than a fresh Guid, so an unfilled instance
' carries no key values.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class Prospectus_SelectByPartnerAttributesModel
    Inherits ListBaseModel
#Region "model properties"
    <DataMember> Public Property ActivityGroupDsc As String = Nothing
    <DataMember> Public Property ActivityGroup As Guid? = Nothing
    <DataMember> Public Property Title As String = ""
    <DataMember> Public Property DescriptionDetail As String = ""
    <DataMember> Public Property ProspectusItem As Guid = Guid.Empty
    <DataMember> Public Property MaximumFrequencyUnit As Integer = 0
    <DataMember> Public Property MinimumFrequencyUnit As Integer = 0
    ''' <summary>
    ''' AgeFrom and AgeTo both start at 0, and nothing keeps AgeFrom at or below AgeTo. The same
    ''' holds for MinimumFrequencyUnit and MaximumFrequencyUnit.
    ''' </summary>
    <DataMember> Public Property AgeFrom As Integer = 0
    <DataMember> Public Property AgeTo As Integer = 0
    <DataMember> Public Property TeacherID As Guid? = Nothing
    <DataMember> Public Property Frequency As Integer = 0
    <DataMember> Public Property ActivityRate1 As Guid? = Nothing
    <DataMember> Public Property TeacherApprovalRequired As Boolean = False
    ''' <summary>
    ''' Six separate session counts, one per numbered term, each 0 by default; no total is derived
    ''' here.
    ''' </summary>
    <DataMember> Public Property Term1Sessions As Integer = 0
    <DataMember> Public Property Term2Sessions As Integer = 0
    <DataMember> Public Property Term3Sessions As Integer = 0
    <DataMember> Public Property Term4Sessions As Integer = 0
    <DataMember> Public Property Term5Sessions As Integer = 0
    <DataMember> Public Property Term6Sessions As Integer = 0
    <DataMember> Public Property StartDateOption As Integer = 0
    <DataMember> Public Property Prospectus As Guid? = Nothing
    <DataMember> Public Property ProspectusDsc As String = ""
    <DataMember> Public Property ActivityDsc As String = ""
    <DataMember> Public Property Activity As Guid? = Nothing
    ''' <summary>
    ''' Stored as free text rather than a Guid like ActivityRate1, so its allowed values depend on
    ''' whatever fills it.
    ''' </summary>
    <DataMember> Public Property ActivityRateChargeBasis As String = Nothing
    <DataMember> Public Property FirstName As String = Nothing
    <DataMember> Public Property LastName As String = Nothing
    <DataMember> Public Property MoreInfoURL As String = ""
    <DataMember> Public Property PurchaseNotes As String = ""
    <DataMember> Public Property ActivityRate1Dsc As String = Nothing
    <DataMember> Public Property LinkedToTerms As Boolean = False
    <DataMember> Public Property RequiresQuantity As Boolean = False

#End Region

#Region "Class Methods"
#End Region

End Class
