''' <summary>
''' Declares no members of its own, so everything it does comes from UserControlBaseView.
''' </summary>
Public Class AssistanceView
	Inherits UserControlBaseView

End Class
