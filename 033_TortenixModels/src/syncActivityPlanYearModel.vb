' Carries one year's settings of an activity plan for desktop–cloud sync. It holds its own key,
' the ActivityPlan key of the plan it belongs to, the academic year, and then rate, frequency,
' discount, order number, status and confirmation date.
Imports System
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core
''' <summary>Model Used for data Synchronization Between Tortenix desktop and Cloud</summary>
Public Class syncActivityPlanYearModel
    Inherits BaseModel


    Public Sub New()
    End Sub

    <DataMember()>
    Public Property ActivityPlanYear As Guid
    <DataMember()>
    Public Property ActivityPlan As Guid
    <DataMember()>
    Public Property AcademicYear As Guid
    ''' <summary>
    ''' Nullable, unlike the plan and year keys, so a year can be sent without a rate.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate As System.Nullable(Of Guid)
    <DataMember()>
    Public Property Frequency As String
    ''' <summary>
    ''' Not nullable, so an unset discount is sent as 0.
    ''' </summary>
    <DataMember()>
    Public Property Discount As Decimal
    <DataMember()>
    Public Property OrderNo As String
    <DataMember()>
    Public Property Status As String
    ''' <summary>
    ''' Nullable, so a year row can be sent with no confirmation date.
    ''' </summary>
    <DataMember()>
    Public Property ConfirmedDate As System.Nullable(Of Date)



End Class
