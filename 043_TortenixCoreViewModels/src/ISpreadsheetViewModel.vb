' A spreadsheet view model whose Open and generic Create both report through ServerReplyContext;
' Create writes a list of any item type to a named worksheet.
Imports System.Collections.Generic

Partial Public Interface ISpreadsheetViewModel
  Inherits IBaseViewModel

  Property SpreadsheetFileName As String
  Property SpreadsheetName As String
  Property IsOpen As Boolean
  Property Heading As String
  Function Open(CreateUISpreadsheet As Boolean) As ServerReplyContext
  Function Create(Of T)(WorksheetName As String, DataItems As List(Of T)) As ServerReplyContext

End Interface
