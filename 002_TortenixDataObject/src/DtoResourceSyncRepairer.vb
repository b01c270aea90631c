' Holds a repairer's ID and name; IsEqualTo returns True only when both equal another instance's.
Option Explicit On
Option Strict On
Option Infer Off



Public Class dtoResourceSyncRepairer
  Public Property RepairerID As Guid

  Public Property Name As String

  Public Function IsEqualTo(obj As dtoResourceSyncRepairer) As Boolean
    Dim dtoToTest As dtoResourceSyncRepairer
    dtoToTest = obj

    ' Name uses VB string =, so Nothing and an empty string count as equal here.
    If Me.RepairerID = dtoToTest.RepairerID AndAlso
      Me.Name = dtoToTest.Name Then
      Return True
    Else
      Return False
    End If

  End Function

End Class
