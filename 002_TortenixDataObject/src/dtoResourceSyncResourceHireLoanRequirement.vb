''' <summary>
''' Holds one requirement within a hire/loan: an optional resource type and three quantity counts,
''' with IsEqualTo comparing two instances field by field.
''' </summary>
Public Class dtoResourceSyncResourceHireLoanRequirement
    Public Property ResourceHireLoanRequirement As Guid
    Public Property HireID As Guid
    ''' <summary>The type of hire/loan required</summary>
    Public Property ResourceType As Nullable(Of Guid)
    Public Property Quantity As Integer
    Public Property QuantityAssigned As Integer
    Public Property QuantityWithHirer As Integer

    Public Function IsEqualTo(obj As dtoResourceSyncResourceHireLoanRequirement) As Boolean
        With Me
            Dim o As dtoResourceSyncResourceHireLoanRequirement = obj
            ' ResourceType is nullable: both Nothing counts as a match, but Nothing against a
            ' value makes the whole condition False; obj must not be Nothing.
            If .ResourceHireLoanRequirement = o.ResourceHireLoanRequirement AndAlso
                  .HireID = o.HireID AndAlso
                  (.ResourceType Is Nothing AndAlso o.ResourceType Is Nothing OrElse .ResourceType = o.ResourceType) AndAlso
                  .Quantity = o.Quantity AndAlso
                  .QuantityAssigned = o.QuantityAssigned AndAlso
                  .QuantityWithHirer = o.QuantityWithHirer Then Return True Else Return False

        End With
    End Function

End Class
