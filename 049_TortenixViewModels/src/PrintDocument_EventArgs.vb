''' <summary>
''' Event data reporting a document's print name and an integer progress value, both public fields
''' set once.
''' </summary>
Public Class PrintDocument_EventArgs
    Inherits EventArgs

    Public DocumentPrintName As String
    Public DocumentProgress As Integer

    Public Sub New(ByVal DocumentPrintName As String, ByVal DocumentProgress As Integer)
        Me.DocumentPrintName = DocumentPrintName
        Me.DocumentProgress = DocumentProgress
    End Sub
End Class
