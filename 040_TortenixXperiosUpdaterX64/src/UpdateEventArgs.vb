''' <summary>
''' Carries which splash image is showing when RefreshImage is raised: True while image A is
''' visible (the window then fades to B), False while B is.
''' </summary>
Public Class UpdateEventArgs
    Inherits EventArgs

    Public ReadOnly Property Value As Boolean

    Public Sub New(Value As Boolean)
        Me.Value = Value
    End Sub
End Class
