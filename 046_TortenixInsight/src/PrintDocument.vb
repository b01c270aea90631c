' Supplies a print controller that inherits StandardPrintController unchanged, and an
' event-argument type that carries a document's print name together with an integer progress
' value, both given when it is built.
Imports System.Drawing.Printing
Imports Tortenix.Designer
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinGrid.ExcelExport
''' <summary>
''' Adds nothing to StandardPrintController, so printing shows no status dialog.
''' </summary>
Public Class InsightPrintController
    Inherits System.Drawing.Printing.StandardPrintController

End Class

Public Class PrintDocument_EventArgs
    Inherits System.EventArgs

    Public DocumentPrintName As String
    ''' <summary>
    ''' Public fields set once by the constructor; the progress value is stored as given, with no
    ''' range check.
    ''' </summary>
    Public DocumentProgress As Integer

    Sub New(DocumentPrintName As String, DocumentProgress As Integer)
        Me.DocumentPrintName = DocumentPrintName
        Me.DocumentProgress = DocumentProgress
    End Sub
End Class
