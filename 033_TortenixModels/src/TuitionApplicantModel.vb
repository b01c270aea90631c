' Holds one tuition application record as a flat set of DataMember-marked properties on top of
' ListBaseModel, with no behaviour of its own. Each new instance gets its own key from
' Guid.NewGuid, while required references start as Guid.Empty and optional ones as Nothing, so an
' unset required link and an absent optional one stay distinguishable. Each of the two attached
' forms pairs a form Guid with an XML string and three Boolean flags.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core


Public Class TuitionApplicantModel : Inherits ListBaseModel

    <DataMember()>
    Public Property TuitionApplicant As Guid = Guid.NewGuid
    <DataMember()>
    Public Property PupilID As Guid = Guid.Empty
    <DataMember()>
    Public Property Booker As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property ServiceType As Guid = Guid.Empty
    <DataMember()>
    Public Property VenueContactID As Guid = Guid.Empty
    <DataMember()>
    Public Property Debtor As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property InvoiceTransID As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property ActivityPlan As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property ApplicationDateTime As Date = Date.Now
    <DataMember()>
    Public Property ApplicationRef As String = ""
    <DataMember()>
    Public Property Status As String = ""
    <DataMember()>
    Public Property InterestSource As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property ProspectusItem As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Title As String = ""
    <DataMember()>
    Public Property PriceDetail As String = ""
    <DataMember()>
    Public Property StartDate As Date = Date.Now
    <DataMember()>
    Public Property HireRequired As Boolean = False
    <DataMember()>
    Public Property CurrentLevel As String = ""
    <DataMember()>
    Public Property AdditionalInformationForm As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property AdditionalInformationXML As String = ""
    ''' <summary>
    ''' The _Modified, _Read and _Reading flags are data members too, so their state travels with
    ''' the record alongside the XML.
    ''' </summary>
    <DataMember()>
    Public Property AdditionalInformationXML_Modified As Boolean = False
    <DataMember()>
    Public Property AdditionalInformationXML_Read As Boolean = False
    <DataMember()>
    Public Property AdditionalInformationXML_Reading As Boolean = False
    ''' <summary>
    ''' This group repeats the AdditionalInformation pattern with its own flags; nothing in this
    ''' class sets or reads any of the flags.
    ''' </summary>
    <DataMember()>
    Public Property HireInformationForm As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property HireInformationXML As String = ""
    <DataMember()>
    Public Property HireInformationXML_Modified As Boolean = False
    <DataMember()>
    Public Property HireInformationXML_Read As Boolean = False
    <DataMember()>
    Public Property HireInformationXML_Reading As Boolean = False
    <DataMember()>
    Public Property TeacherID As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Unlike StartDate this is nullable, so an application with no finish holds Nothing instead of
    ''' a date.
    ''' </summary>
    <DataMember()>
    Public Property FinishDate As Nullable(Of Date) = Nothing
    <DataMember()>
    Public Property LeaveReason As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Tags As String = ""

End Class
