''' <summary>
''' The import wizard's stages, each bound to DataImportViewModel; the markup holds all of it.
''' </summary>
Public Class DataImportView
	Inherits UserControlBaseView

End Class
