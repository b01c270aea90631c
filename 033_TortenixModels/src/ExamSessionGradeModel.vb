' Holds the price of one grade in an exam session. It links a session to an exam board grade by
' Guid and adds an optional accompanist charge.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class ExamSessionGradeModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property ExamSessionGrade As Guid
    <DataMember>
    Public Property ExamSession As Guid
    <DataMember>
    Public Property ExamBoardGrade As Guid
    <DataMember>
    Public Property Cost As Decimal
    <DataMember>
    Public Property OfferAccompanist As Boolean
    <DataMember>
    Public Property AccompanistCost As Decimal


    Public Sub New()
        MyBase.New
        ' Each new instance gets a fresh own identifier, while both links start as Guid.Empty
        ' until a caller sets them.
        ExamSessionGrade = Guid.NewGuid
        ExamSession = Guid.Empty
        ExamBoardGrade = Guid.Empty
        Cost = 0
        ' The accompanist is not offered by default, and both costs start at zero.
        OfferAccompanist = False
        AccompanistCost = 0
    End Sub


End Class
