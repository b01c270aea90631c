' Holds one row describing a request for an activity. It covers the activity group, prospectus,
' academic year, age band, frequency, per-term choices, start date and amount, plus contact and
' teacher identifiers. It is pure data: each property is a DataMember, so the row can be
' serialized as a whole.
Imports Tortenix.Xperios.Core

Public Class ServiceRequest_SelectApprovalRequiredByTeacherModel
    Inherits ListBaseModel

#Region "Properties"

    <Runtime.Serialization.DataMember()>
    Public Property ContactID As Guid? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property ActivityGroupDsc As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property ActivityGroup As Guid? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property Title As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property DescriptionDetail As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property ProspectusItem As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property AgeFrom As Byte = 0
    <Runtime.Serialization.DataMember()>
    Public Property AgeTo As Byte = 0
    <Runtime.Serialization.DataMember()>
    Public Property TeacherID As Guid? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property Frequency As Byte = 0
    <Runtime.Serialization.DataMember()>
    Public Property AcademicYear As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired1 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired2 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired3 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired4 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired5 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired6 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermDsc1 As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property TermDsc2 As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property TermDsc3 As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property TermDsc4 As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property TermDsc5 As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property TermDsc6 As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property FromDate As Date? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property Quantity As Integer = 0
    <Runtime.Serialization.DataMember()>
    Public Property Duration As Integer = 0
    <Runtime.Serialization.DataMember()>
    Public Property ServiceRequest As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property Prospectus As Guid? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property ProspectusDsc As String = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property StartDateOption As Byte = 0
    <Runtime.Serialization.DataMember()>
    Public Property ActivityDsc As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property Activity As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property ServiceType As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property ContactName As String = ""

#End Region


End Class
