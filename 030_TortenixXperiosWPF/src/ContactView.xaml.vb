''' <summary>
''' Declares no members, so all of its behaviour comes from UserControlBaseView.
''' </summary>
Public Class ContactView
	Inherits UserControlBaseView


End Class
