''' <summary>
''' No code-behind logic beyond what UserControlBaseView supplies.
''' </summary>
Public Class ucEventTransfer
    Inherits UserControlBaseView

End Class
