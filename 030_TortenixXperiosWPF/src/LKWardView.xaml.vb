''' <summary>
''' Adds nothing to LKBaseView; every property and method it has is inherited from there.
''' </summary>
Public Class LKWardView
	Inherits LKBaseView

End Class
