''' <summary>
''' Holds a data source object and a design file name that starts empty.
''' </summary>
Public Class TortenixDocumentBase

	Public Property DataSource As Object

	Public Property DesignFileName As String = ""

End Class
