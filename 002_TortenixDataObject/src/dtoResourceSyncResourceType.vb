''' <summary>
''' Describes a resource type by identifier, description and group; IsEqualTo returns True only when
''' all three match obj, which must not be Nothing.
''' </summary>
Public Class dtoResourceSyncResourceType

    Public Property ResourceType As Guid
    Public Property ResourceTypeDsc As String
    Public Property ResourceGroup As Guid

    Public Function IsEqualTo(obj As dtoResourceSyncResourceType) As Boolean

        With Me
            Dim o As dtoResourceSyncResourceType = obj
            If .ResourceType = o.ResourceType AndAlso _
                  .ResourceTypeDsc = o.ResourceTypeDsc AndAlso _
                  .ResourceGroup = o.ResourceGroup Then Return True Else Return False

        End With

    End Function

End Class
