' Declares a spreadsheet view model with file name, sheet name, row data Type, open state and
' heading, opened with Open or built from a typed list by Create.
Imports Tortenix.Xperios.Core

Public Interface ISpreadsheetViewModel
    Inherits IBaseViewModel


    Property SpreadsheetFileName As String
    Property SpreadsheetName As String
    Property SpreadsheetDataType As Type
    Property IsOpen As Boolean
    Property Heading As String
    Function Open(CreateUISpreadsheet As Boolean) As ServerReplyContext
    Function Create(Of T)(WorksheetName As String, DataItems As List(Of T)) As ServerReplyContext

End Interface
