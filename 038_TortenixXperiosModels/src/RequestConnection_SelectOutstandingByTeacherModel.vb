' Data-only model for one outstanding request row. It holds the pupil's identity and
' self-identified details, the contact and parent names with their relationship, optional contact
' and school IDs, a hire flag and an activity plan description.
Imports System.Runtime.Serialization

Public Class RequestConnection_SelectOutstandingByTeacherModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property RequestConnectionID() As Guid = Guid.NewGuid

    <DataMember>
    Public Property PupilLastName() As String = ""

    <DataMember>
    Public Property PupilFirstName() As String = ""

    <DataMember>
    Public Property DOB() As Date? = Nothing

    <DataMember>
    Public Property EthnicitySelfIdentify() As String = ""

    <DataMember>
    Public Property GenderSelfIdentify() As String = ""

    ''' <summary>
    ''' Unlike the self-identify strings above, this and EthnicGroupDsc default to Nothing, so
    ''' readers must allow for null.
    ''' </summary>
    <DataMember>
    Public Property GenderDsc() As String = Nothing

    <DataMember>
    Public Property EthnicGroupDsc() As String = Nothing

    <DataMember>
    Public Property ContactName() As String = ""

    <DataMember>
    Public Property ParentFirstName() As String = ""

    <DataMember>
    Public Property ParentLastName() As String = ""

    <DataMember>
    Public Property RelationshipTypeDsc() As String = ""

    ''' <summary>
    ''' ContactID and SchoolID are nullable and stay Nothing until assigned.
    ''' </summary>
    <DataMember>
    Public Property ContactID() As Guid? = Nothing

    <DataMember>
    Public Property SchoolID() As Guid? = Nothing

    <DataMember>
    Public Property HireRequired() As Boolean = False

    <DataMember>
    Public Property ActivityPlanDsc() As String = Nothing

End Class
