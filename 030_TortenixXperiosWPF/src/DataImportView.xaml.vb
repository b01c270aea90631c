''' <summary>
''' The markup declares only the empty CentrePanel, so this view has no visible content of its own.
''' </summary>
Public Class DataImportView
	Inherits UserControlBaseView

End Class
