''' <summary>
''' Import contract: a refresh, linked-list models keyed by string, and the current spreadsheet
''' import.
''' </summary>
Public Interface IDataImportViewModel

    Sub Refresh()
    Property LinkModels As Dictionary(Of String, List(Of IImportLinkedList))
    Property CurrentSpreadsheetImportViewModel As ISpreadsheetImportViewModel

End Interface
