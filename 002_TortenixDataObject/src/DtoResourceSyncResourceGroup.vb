' Pairs a resource group ID with its description; IsEqualTo returns True only when both match
' another instance's values.
Option Explicit On
Option Strict On
Option Infer Off


Public Class dtoResourceSyncResourceGroup

  Public Property ResourceGroup As Guid

  Public Property ResourceGroupDsc As String

  Public Function IsEqualTo(obj As dtoResourceSyncResourceGroup) As Boolean
    Dim dtoToTest As dtoResourceSyncResourceGroup
    dtoToTest = obj

    ' obj must not be Nothing, since its members are read without a check.
    If Me.ResourceGroup = dtoToTest.ResourceGroup AndAlso
      Me.ResourceGroupDsc = dtoToTest.ResourceGroupDsc Then
      Return True
    Else
      Return False
    End If

  End Function

End Class
