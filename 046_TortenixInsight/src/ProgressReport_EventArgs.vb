' Event arguments holding a stage number and its percentage; the percentage is capped at 100 on
' construction but has no lower limit.
Option Explicit On
Option Strict On

Public Class ProgressReport_EventArgs
  Inherits System.EventArgs
  Public Stage As Integer
  Public StagePercentage As Integer

  Public Sub New(ByVal Stage As Integer, ByVal StagePercentage As Integer)
    Me.Stage = Stage
    If StagePercentage > 100 Then StagePercentage = 100
    Me.StagePercentage = StagePercentage
  End Sub

End Class
