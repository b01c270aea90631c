' Holds one time span of an activity plan as a list-row model, with each property marked as a data
' member and a fresh identifier generated whenever an instance is built.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ActivityPlanTimeSpanModel
    Inherits ListBaseModel

    Public Sub New()

        'Initialise model properties
        Me.ActivityPlanTimeSpan = Guid.NewGuid()
        ' Each new instance gets its own Guid key, while the plan and academic-year links start as
        ' Guid.Empty until a caller assigns them.
        Me.ActivityPlan = Guid.Empty
        Me.AcademicYear = Guid.Empty
        ' The rate and confirmed date are nullable, so Nothing here means no value is set rather
        ' than a default Guid or date.
        Me.ActivityRate = Nothing
        Me.Discount = 0
        Me.InvoicedAmount = 0
        Me.OrderNo = ""
        Me.Summary = ""
        Me.Status = ""
        Me.ConfirmedDate = Nothing

    End Sub

    <DataMember()> _
    Public Property ActivityPlanTimeSpan As Guid
    <DataMember()> _
    Public Property ActivityPlan As Guid
    <DataMember()> _
    Public Property AcademicYear As Guid
    <DataMember()> _
    Public Property ActivityRate As Guid?
    <DataMember()> _
    Public Property Discount As Decimal
    <DataMember()> _
    Public Property InvoicedAmount As Decimal
    <DataMember()> _
    Public Property OrderNo As String
    <DataMember()> _
    Public Property Summary As String
    <DataMember()> _
    Public Property Status As String
    <DataMember()> _
    Public Property ConfirmedDate As Date?

End Class
