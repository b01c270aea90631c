' Holds one variation of an activity plan time span, linked to its parent through
' ActivityPlanTimeSpan, with whole-number start session, session count and duration.
Imports Tortenix.Core

Public Class LKActivityPlanTimeSpanVariationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property [ActivityPlanTimeSpanVariation] As Guid

    Public Property [ActivityPlanTimeSpan] As Guid

    Public Property [StartSession] As Integer

    Public Property [Sessions] As Integer

    Public Property [Duration] As Integer

    Public Property [Archive] As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID mirrors ActivityPlanTimeSpanVariation, not the parent ActivityPlanTimeSpan key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return [ActivityPlanTimeSpanVariation]
        End Get
    End Property
End Class
