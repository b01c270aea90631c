''' <summary>
''' Carries one assignment of a resource to a hire/loan requirement, with its due, provided and
''' returned dates, and compares two instances value by value.
''' </summary>
Public Class dtoResourceSyncResourceHireLoanAssignment

    ''' <summary>Identifier for this hire assignment</summary>
    Public Property ResourceHireLoanAssignment As Guid
    ''' <summary>The resource object</summary>
    Public Property ResourceId As Guid
    ''' <summary>The hire requirement</summary>
    Public Property ResourceHireLoanRequirement As Guid
    ''' <summary>Hire return due</summary>
    Public Property DateReturnDue As Nullable(Of Date)
    ''' <summary>Hire provided</summary>
    Public Property DateProvided As Nullable(Of Date)
    ''' <summary>Hire returned</summary>
    Public Property DateReturned As Nullable(Of Date)

    ''' <summary>
    ''' Returns True only when every property matches; obj must not be Nothing, as its properties
    ''' are read without a check.
    ''' </summary>
    Public Function IsEqualTo(obj As dtoResourceSyncResourceHireLoanAssignment) As Boolean

        With Me
            Dim o As dtoResourceSyncResourceHireLoanAssignment = obj
            ' In each nullable date test, both Nothing counts as a match; if just one is Nothing,
            ' the = yields Nothing, which the If treats as False.
            If .ResourceHireLoanAssignment = o.ResourceHireLoanAssignment AndAlso
                  .ResourceId = o.ResourceId AndAlso
                  .ResourceHireLoanRequirement = o.ResourceHireLoanRequirement AndAlso
                  (.DateReturnDue Is Nothing AndAlso o.DateReturnDue Is Nothing OrElse .DateReturnDue = o.DateReturnDue) AndAlso
                  (.DateProvided Is Nothing AndAlso o.DateProvided Is Nothing OrElse .DateProvided = o.DateProvided) AndAlso
                  (.DateReturned Is Nothing AndAlso o.DateReturned Is Nothing OrElse .DateReturned = o.DateReturned) Then Return True Else Return False

        End With

    End Function

End Class
