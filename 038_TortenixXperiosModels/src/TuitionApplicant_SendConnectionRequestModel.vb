' Groups pupil, school, business and email-address text fields into one serializable object
' extending ListBaseModel, with no logic of its own. Every text field starts as an empty string
' rather than Nothing.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SendConnectionRequestModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Guid.NewGuid gives each new instance its own identifier unless a caller overwrites it.
    ''' </summary>
    <DataMember()>
    Public Property TuitionApplicant As Guid = Guid.NewGuid

    <DataMember()>
    Public Property PupilFirstName As String = ""

    <DataMember()>
    Public Property PupilLastName As String = ""

    <DataMember()>
    Public Property ParentGuardianEmail As String = ""

    <DataMember()>
    Public Property ActivityPlanDsc As String = ""

    <DataMember()>
    Public Property SchoolName As String = ""

    <DataMember()>
    Public Property BusinessName As String = ""

    <DataMember()>
    Public Property BusinessTelNo As String = ""


    <DataMember()>
    Public Property FromEmail As String = ""

    <DataMember()>
    Public Property ReplyEmail As String = ""

#End Region

End Class
