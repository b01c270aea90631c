' Carries the time span variation fields for sync, each marked DataMember. Unlike
' LKActivityPlanTimeSpanVariationModel, it has no Archive flag or ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncActivityPlanTimeSpanVariationModel
    Inherits BaseModel


    <DataMember()>
    Public Property [ActivityPlanTimeSpanVariation] As Guid

    <DataMember()>
    Public Property [ActivityPlanTimeSpan] As Guid

    <DataMember()>
    Public Property [StartSession] As Integer

    <DataMember()>
    Public Property [Sessions] As Integer

    <DataMember()>
    Public Property [Duration] As Integer
End Class
