Public Class dtoResourceSyncResourceRepair
    Public Property ResourceRepairID As Guid
    ''' <summary> The resource object </summary>
    Public Property ResourceID As Guid
    ''' <summary>Date resource sent to be repaired</summary>
    Public Property SentToRepair As Date
    ''' <summary>Date the resource returned from being repaired</summary>
    Public Property ReturnedFromRepair As Nullable(Of Date)
    ''' <summary>Cost of repair</summary>
    Public Property CostOfRepair As Decimal
    ''' <summary>Notes about the repair</summary>
    Public Property Notes As String
    ''' <summary>Reference to the repairer object</summary>
    Public Property RepairerID As Nullable(Of Guid)

    ''' <summary>
    ''' True only when every field matches; obj must not be Nothing, or reading its properties
    ''' throws.
    ''' </summary>
    Public Function IsEqualTo(obj As dtoResourceSyncResourceRepair) As Boolean
        With Me
            Dim o As dtoResourceSyncResourceRepair = obj
            ' A lifted = with a Nothing side yields Nothing, which If reads as False. Two open
            ' repairs or two missing repairers would then never match, so both-Nothing is tested
            ' first. One set and one Nothing still compares unequal.
            If .ResourceID = o.ResourceID AndAlso
                  .ResourceRepairID = o.ResourceRepairID AndAlso
                  .ResourceID = o.ResourceID AndAlso
                  .SentToRepair = o.SentToRepair AndAlso
                  (.ReturnedFromRepair Is Nothing AndAlso o.ReturnedFromRepair Is Nothing OrElse .ReturnedFromRepair = o.ReturnedFromRepair) AndAlso
                  .CostOfRepair = o.CostOfRepair AndAlso
                  .Notes = o.Notes AndAlso
                  (.RepairerID Is Nothing AndAlso o.RepairerID Is Nothing OrElse .RepairerID = o.RepairerID) Then Return True Else Return False

        End With
    End Function

End Class
