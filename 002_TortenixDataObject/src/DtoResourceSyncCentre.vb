' Holds a centre's ID and name; IsEqualTo checks both against another instance.
Option Explicit On
Option Strict On
Option Infer Off



Public Class dtoResourceSyncCentre
  Public Property CentreId As Guid

  Public Property Name As String

  Public Function IsEqualTo(obj As dtoResourceSyncCentre) As Boolean
    Dim dtoToTest As dtoResourceSyncCentre
    dtoToTest = obj

    ' A Nothing argument throws NullReferenceException on this first member access.
    If Me.CentreId = dtoToTest.CentreId AndAlso
      Me.Name = dtoToTest.Name Then
      Return True
    Else
      Return False
    End If

  End Function
End Class
