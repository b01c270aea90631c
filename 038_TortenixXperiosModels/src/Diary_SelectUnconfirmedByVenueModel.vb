' Represents one diary session row for a venue; CustomerDisputed holds a timestamp, and Nothing
' there means no dispute date is set.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectUnconfirmedByVenueModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property ContactID As Guid? = Nothing

    <DataMember>
    Public Property DiaryID As Guid = Guid.Empty

    ''' <summary>
    ''' Nothing on this Integer yields 0, while ContactID stays nullable and DiaryID defaults to
    ''' Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property SessionNo As Integer = Nothing

    <DataMember>
    Public Property StartDateTime As DateTime? = Nothing

    <DataMember>
    Public Property CustomerDisputed As DateTime? = Nothing

    <DataMember>
    Public Property CustomerDisputedReason As String = ""

    <DataMember>
    Public Property FirstName As String = ""

    <DataMember>
    Public Property LastName As String = ""

    <DataMember>
    Public Property ActivityPlanDsc As String = ""

#End Region

End Class
