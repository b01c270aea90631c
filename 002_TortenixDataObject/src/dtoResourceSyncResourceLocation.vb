''' <summary>
''' Pairs a location identifier with its description, and IsEqualTo returns True only when both the
''' identifier and the description match those of obj.
''' </summary>
Public Class dtoResourceSyncResourceLocation

    Public Property ResourceLocation As Guid
    Public Property ResourceLocationDsc As String

    Public Function IsEqualTo(obj As dtoResourceSyncResourceLocation) As Boolean

        With Me
            Dim o As dtoResourceSyncResourceLocation = obj
            If .ResourceLocation = o.ResourceLocation AndAlso
                  .ResourceLocationDsc = o.ResourceLocationDsc Then Return True Else Return False

        End With

    End Function

End Class
