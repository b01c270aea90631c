''' <summary>
''' Last response as success or failure - per parent object (for simplicity)
''' </summary>
Public Class DatabaseMgr_EventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Outcome of the most recent database call, kept per parent object.
    ''' </summary>
    Public Property Success As Boolean
    Sub New(ByVal Success As Boolean)
        Me.Success = Success
    End Sub
End Class
