' Holds one study-member row deriving from ListBaseModel: member fields, then study fields, then
' debtor and pupil names, each a data member with a default.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class StudyMember_SelectByContactModel
    Inherits ListBaseModel

    <DataMember()> Public Property StudyMember As Guid = Guid.NewGuid
    ''' <summary>
    ''' PupilID and Debtor are nullable and start as Nothing, while the matching name fields below
    ''' start as empty strings.
    ''' </summary>
    <DataMember()> Public Property PupilID As Guid? = Nothing
    <DataMember()> Public Property Debtor As Guid? = Nothing
    <DataMember()> Public Property Status As String = ""
    <DataMember()> Public Property ApplicationRef As String = ""

    <DataMember()> Public Property Study As Guid = Guid.Empty
    <DataMember()> Public Property StudyStatus As String = ""
    <DataMember()> Public Property StudyDsc As String = ""
    ''' <summary>
    ''' StartDate and EndDate both default to the construction time, so an unset pair gives a
    ''' near-zero range.
    ''' </summary>
    <DataMember()> Public Property StartDate As Date = Date.Now
    <DataMember()> Public Property EndDate As Date = Date.Now

    <DataMember()> Public Property DebtorTitle As String = ""
    <DataMember()> Public Property DebtorFirstName As String = ""
    <DataMember()> Public Property DebtorLastName As String = ""
    <DataMember()> Public Property DebtorContactName As String = ""
    <DataMember()> Public Property DebtorIndividual As Boolean = False
    <DataMember()> Public Property PupilFirstName As String = ""
    <DataMember()> Public Property PupilLastName As String = ""

End Class
