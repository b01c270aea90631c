' Holds one study-member row with contact and email fields, deriving from ListBaseModel, each
' property a data member with a default.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class StudyMember_SelectReInvitesModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Here Study, not StudyMember, gets a newly generated Guid by default; StudyMember starts as
    ''' Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property Study As Guid = Guid.NewGuid

    <DataMember()> Public Property StudyMember As Guid = Guid.Empty
    <DataMember()> Public Property StudyDsc As String = ""
    ''' <summary>
    ''' Debtor, PupilID and ZendevioContactID are nullable; check HasValue before reading Value.
    ''' </summary>
    <DataMember()> Public Property Debtor As Guid? = Nothing
    <DataMember()> Public Property PupilID As Guid? = Nothing
    ''' <summary>
    ''' Email, FromEmail and ReplyEmail default to empty strings, so an unset address is empty
    ''' rather than Nothing.
    ''' </summary>
    <DataMember()> Public Property Email As String = ""
    <DataMember()> Public Property Title As String = ""
    <DataMember()> Public Property FirstName As String = ""
    <DataMember()> Public Property LastName As String = ""
    <DataMember()> Public Property ZendevioContactID As Guid? = Nothing
    <DataMember()> Public Property PupilFirstName As String = ""
    <DataMember()> Public Property EnquiryTelNo As String = ""
    <DataMember()> Public Property FromEmail As String = ""
    <DataMember()> Public Property ReplyEmail As String = ""

End Class
