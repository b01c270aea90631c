''' <summary>
''' Detailed event lookup row that carries descriptive text, online and adult-and-child booking
''' flags, and optional image references. It nests schedule and teacher lookup lists, so serializing
''' one event sends its whole graph.
''' </summary>
<Serializable()>
<Runtime.Serialization.DataContract()> _
Public Class dtoEventDetailedLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Nullable ID override, marked as a data member so the key travels with the contract.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property Title As String

    <Runtime.Serialization.DataMember()> _
    Public Property FullDsc As String

    <Runtime.Serialization.DataMember()> _
    Public Property EventCode As String

    <Runtime.Serialization.DataMember()> _
    Public Property DelegateInstructions As String

    <Runtime.Serialization.DataMember()> _
    Public Property MinimumRequirements As String

    <Runtime.Serialization.DataMember()> _
    Public Property Audience As String

    <Runtime.Serialization.DataMember()> _
    Public Property Aims As String

    <Runtime.Serialization.DataMember()> _
    Public Property AllowOnlineEnrolment As Boolean

    ''' <summary>
    ''' Image fields hold nullable Guids rather than image data, so Nothing means no image is
    ''' attached.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property EventImage As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property Partner1Image As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property Partner1Text As String

    <Runtime.Serialization.DataMember()> _
    Public Property Partner2Image As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property Partner2Text As String

    <Runtime.Serialization.DataMember()> _
    Public Property AdultAndChildBooking As Boolean

    ''' <summary>
    ''' Nothing is assigned here, so the list stays Nothing until a caller fills it.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property EventSchedules As List(Of dtoEventScheduleLookup)

    <Runtime.Serialization.DataMember()> _
    Public Property EventTeachers As List(Of dtoEventTeacherLookup)

End Class
