' Carries the activity plan columns in a flat shape for synchronisation between the desktop and
' cloud copies. Every property is marked DataMember for data-contract serialization. Unlike the
' lookup model, it holds only keys and plan fields with no descriptive text, and it adds
' IgnoreBankHolidays.
Imports System
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core

''' <summary>Model Used for data Synchronization Between Tortenix desktop and Cloud</summary>
Public Class syncActivityPlanModel
    Inherits BaseModel


    Public Sub New()
    End Sub

    <DataMember()>
    Public Property ActivityPlan As Guid
    <DataMember()>
    Public Property ActivityPlanDsc As String
    <DataMember()>
    Public Property ActivityPlanType As String
    <DataMember()>
    Public Property ServiceType As System.Nullable(Of Guid)
    <DataMember()>
    Public Property Debtor As System.Nullable(Of Guid)
    <DataMember()>
    Public Property VenueID As System.Nullable(Of Guid)
    <DataMember()>
    Public Property StartDate As Date
    ''' <summary>
    ''' Nullable, so a plan can be sent without an end date.
    ''' </summary>
    <DataMember()>
    Public Property EndDate As System.Nullable(Of Date)
    <DataMember()>
    Public Property Activity As System.Nullable(Of Guid)
    <DataMember()>
    Public Property PupilID As System.Nullable(Of Guid)
    <DataMember()>
    Public Property GroupID As System.Nullable(Of Guid)
    <DataMember()>
    Public Property ProgressPupils As Boolean
    <DataMember()>
    Public Property LinkedToTerms As Boolean
    ''' <summary>
    ''' Found only in this sync model, not the lookup model; as a Boolean it is False unless set.
    ''' </summary>
    <DataMember()>
    Public Property IgnoreBankHolidays As Boolean

End Class
