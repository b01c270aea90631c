''' <summary>
''' Holds a document's data source, of any type, and its design file name, which starts empty rather
''' than Nothing.
''' </summary>
Public Class TortenixDocumentBase


    Public Property DataSource As Object

    Public Property DesignFileName As String = ""
End Class
