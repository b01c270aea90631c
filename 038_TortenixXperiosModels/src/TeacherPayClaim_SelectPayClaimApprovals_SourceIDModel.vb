' One pay claim source for a teacher, holding its start time, subject, duration, pay, back-pay
' flag, travel and income. It inherits BaseModel rather than ListBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectPayClaimApprovals_SourceIDModel
    Inherits BaseModel

#Region "Properties"

    <DataMember()> _
    Public Property TeacherID As Guid = Guid.NewGuid

    <DataMember()> _
    Public Property SourceID As Guid = Guid.Empty

    <DataMember()> _
    Public Property SourceTypeDsc As String = ""

    ''' <summary>
    ''' Defaults to the time the instance is created, so a record that was never filled still shows
    ''' a date.
    ''' </summary>
    <DataMember()> _
    Public Property StartDateTime As DateTime = DateTime.Now

    <DataMember()> _
    Public Property Subject As String = ""

    <DataMember()> _
    Public Property Duration As Integer = 0

    <DataMember()> _
    Public Property PayAmount As Decimal = 0

    <DataMember()> _
    Public Property BackPay As Boolean = False

    <DataMember()> _
    Public Property TravelDistance As Single = 0

    <DataMember()> _
    Public Property TravelAmount As Decimal = 0

    <DataMember()> _
    Public Property Income As Decimal = 0

#End Region

End Class
