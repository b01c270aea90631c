' Stands in for Workbook.Load of the commercial document library (Infragistics.Documents.Excel), which can't be had:
' reads back the Excel 2003 XML spreadsheet that Workbook.Save (Documents.Excel.vb) writes, and hands an .xlsx
' package (a zip) on to ExcelDataReader.
Imports System.IO
Imports System.Xml

Namespace Infragistics.Documents.Excel

    Partial Public Class Workbook

        ''' <summary>Loads a workbook from a file written as an Excel 2003 XML spreadsheet.</summary>
        Public Shared Function Load(fileName As String) As Workbook
            Using stream = File.OpenRead(fileName)
                Return Load(stream)
            End Using
        End Function

        ''' <summary>Loads a workbook from a stream holding an Excel 2003 XML spreadsheet or an .xlsx; numbers come back as Double.</summary>
        Public Shared Function Load(stream As Stream) As Workbook
            Dim start = stream.Position
            Dim isPackage = stream.ReadByte() = AscW("P"c) AndAlso stream.ReadByte() = AscW("K"c)
            stream.Position = start
            If isPackage Then Return LoadPackage(stream)
            Dim ns = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim doc As New XmlDocument()
            doc.Load(stream)
            Dim nsm As New XmlNamespaceManager(doc.NameTable)
            nsm.AddNamespace("ss", ns)
            If doc.DocumentElement Is Nothing OrElse doc.DocumentElement.LocalName <> "Workbook" OrElse doc.DocumentElement.NamespaceURI <> ns Then
                Throw New InvalidDataException("The stream holds no Excel XML spreadsheet workbook.")
            End If
            Dim book As New Workbook(WorkbookFormat.Excel2007)
            For Each sheetNode As XmlElement In doc.DocumentElement.SelectNodes("ss:Worksheet", nsm)
                Dim sheet = book.Worksheets.Add(sheetNode.GetAttribute("Name", ns))
                Dim rowIndex = -1
                For Each rowNode As XmlElement In sheetNode.SelectNodes("ss:Table/ss:Row", nsm)
                    Dim index = rowNode.GetAttribute("Index", ns)
                    rowIndex = If(index <> "", Integer.Parse(index) - 1, rowIndex + 1)
                    Dim cellIndex = -1
                    For Each cellNode As XmlElement In rowNode.SelectNodes("ss:Cell", nsm)
                        Dim ci = cellNode.GetAttribute("Index", ns)
                        cellIndex = If(ci <> "", Integer.Parse(ci) - 1, cellIndex + 1)
                        Dim dataNode = TryCast(cellNode.SelectSingleNode("ss:Data", nsm), XmlElement)
                        If dataNode Is Nothing Then Continue For
                        Dim text = dataNode.InnerText
                        If dataNode.GetAttribute("Type", ns) = "Number" Then
                            sheet.Rows(rowIndex).Cells(cellIndex).Value = Double.Parse(text, Globalization.CultureInfo.InvariantCulture)
                        Else
                            sheet.Rows(rowIndex).Cells(cellIndex).Value = text
                        End If
                    Next
                Next
            Next
            Return book
        End Function

        Private Shared Function LoadPackage(stream As Stream) As Workbook
            Dim book As New Workbook(WorkbookFormat.Excel2007)
            Using reader = ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(stream, New ExcelDataReader.ExcelReaderConfiguration With {.LeaveOpen = True})
                Do
                    Dim sheet = book.Worksheets.Add(reader.Name)
                    Dim rowIndex = 0
                    While reader.Read()
                        For cellIndex = 0 To reader.FieldCount - 1
                            Dim value = reader.GetValue(cellIndex)
                            If value IsNot Nothing Then sheet.Rows(rowIndex).Cells(cellIndex).Value = value
                        Next
                        rowIndex += 1
                    End While
                Loop While reader.NextResult()
            End Using
            Return book
        End Function

    End Class

End Namespace
