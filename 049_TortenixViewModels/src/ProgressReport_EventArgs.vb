' Event data for a numbered processing stage and its completion percentage.
Imports Microsoft.VisualBasic

Public Class ProgressReport_EventArgs
  Inherits EventArgs

Public Stage As Integer
Public StagePercentage As Integer

Public Sub New(ByVal Stage As Integer, ByVal StagePercentage As Integer)
  Me.Stage = Stage
  ' Caps the percentage at 100; negative values pass through unchanged.
  If StagePercentage > 100 Then
    StagePercentage = 100
  End If
  Me.StagePercentage = StagePercentage
End Sub

End Class
