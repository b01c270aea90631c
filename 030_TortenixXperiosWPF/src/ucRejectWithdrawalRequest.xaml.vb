''' <summary>
''' Adds nothing of its own; all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucRejectWithdrawalRequest
    Inherits UserControlBaseView

End Class
