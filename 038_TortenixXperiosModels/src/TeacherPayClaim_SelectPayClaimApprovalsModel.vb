' Summarises one teacher's pay claim approvals: contact details, totals for duration, pay, travel
' and lesson income, and a list of per-source records. The list is created with each instance, so
' it starts empty.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectPayClaimApprovalsModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()> _
    Public Property TeacherID As Guid = Guid.NewGuid

    <DataMember()> _
    Public Property FirstName As String = ""

    <DataMember()> _
    Public Property LastName As String = ""

    <DataMember()> _
    Public Property WorkEmail As String = ""

    <DataMember()> _
    Public Property Mobile1 As String = ""

    <DataMember()> _
    Public Property Duration As Integer = 0

    <DataMember()> _
    Public Property PayAmount As Decimal = 0


    ''' <summary>
    ''' This is Decimal here, while the per-source record holds TravelDistance as Single.
    ''' </summary>
    <DataMember()> _
    Public Property TravelDistance As Decimal = 0

    <DataMember()> _
    Public Property TravelAmount As Decimal = 0

    <DataMember()> _
    Public Property LessonIncome As Decimal = 0

    <DataMember()> _
    Public Property TeacherPayClaim_SelectPayClaimApprovals_SourceIDModelList As New List(Of TeacherPayClaim_SelectPayClaimApprovals_SourceIDModel)

#End Region

End Class
