' Describes a variation of an activity plan time span by start session, session count and
' duration, linked to its parent time span by Guid.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ActivityPlanTimeSpanVariationModel
    Inherits ListBaseModel

    Public Sub New()

        'Initialise model properties
        Me.ActivityPlanTimeSpanVariation = Guid.NewGuid()
        ' The parent link starts as Guid.Empty, and the three counts start at zero until a caller
        ' assigns them.
        Me.ActivityPlanTimeSpan = Guid.Empty
        Me.StartSession = 0
        Me.Sessions = 0
        Me.Duration = 0


    End Sub

    <DataMember()> _
    Public Property ActivityPlanTimeSpanVariation As Guid
    <DataMember()> _
    Public Property ActivityPlanTimeSpan As Guid
    <DataMember()> _
    Public Property StartSession As Integer
    <DataMember()> _
    Public Property Sessions As Integer
    <DataMember()> _
    Public Property Duration As Integer

End Class
