''' <summary>
''' Declares the resource group view class with an empty body and no members.
''' </summary>
Public Class ResourceGroupView

End Class
