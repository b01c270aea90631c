''' <summary>
''' Empty user control deriving from UserControlBaseView; its code-behind adds no members.
''' </summary>
Public Class ucSMS
    Inherits UserControlBaseView


End Class
