' One pay claim date with its totals. Every figure except PayClaimDate is nullable and starts as
' Nothing, so a total that was never set stays distinct from zero.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectPayClaimDatesModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()> _
    Public Property PayClaimDate As Date = Date.Now


    <DataMember()> _
    Public Property PayClaimProcessed As Date? = Nothing

    <DataMember()> _
    Public Property Duration As Integer? = Nothing

    <DataMember()> _
    Public Property TravelDistance As Decimal? = Nothing


    <DataMember()> _
    Public Property PayAmount As Decimal? = Nothing

    <DataMember()> _
    Public Property TravelAmount As Decimal? = Nothing


    <DataMember()> _
    Public Property LessonIncome As Decimal? = Nothing

#End Region

End Class
