' Stand-in for Infragistics.Documents.Excel of the commercial document library, which can't be had:
' a workbook of worksheets of rows of cells, saved as an Excel 2003 XML spreadsheet.

Imports System.IO
Imports System.Xml

Namespace Infragistics.Documents.Excel

    Public Enum WorkbookFormat
        Excel97To2003 = 0
        Excel2007
        StrictOpenXml
    End Enum

    Partial Public Class WorksheetCell
        Public Property Value As Object
    End Class

    Partial Public Class WorksheetCellCollection
        Private ReadOnly m_Cells As New SortedDictionary(Of Integer, WorksheetCell)
        Default Public ReadOnly Property Item(index As Integer) As WorksheetCell
            Get
                Dim c As WorksheetCell = Nothing
                If Not m_Cells.TryGetValue(index, c) Then
                    c = New WorksheetCell()
                    m_Cells(index) = c
                End If
                Return c
            End Get
        End Property
        Friend ReadOnly Property Used As SortedDictionary(Of Integer, WorksheetCell)
            Get
                Return m_Cells
            End Get
        End Property
    End Class

    Partial Public Class WorksheetRow
        Public ReadOnly Property Cells As New WorksheetCellCollection()
        Public Property Height As Integer
        ''' <summary>The worksheet that holds the row.</summary>
        Public Property Worksheet As Worksheet
    End Class

    Partial Public Class WorksheetRowCollection
        Private ReadOnly m_Rows As New SortedDictionary(Of Integer, WorksheetRow)
        Default Public ReadOnly Property Item(index As Integer) As WorksheetRow
            Get
                Dim r As WorksheetRow = Nothing
                If Not m_Rows.TryGetValue(index, r) Then
                    r = New WorksheetRow() With {.Index = index, .Worksheet = Owner}
                    r.Cells.OwnerRow = r
                    m_Rows(index) = r
                End If
                Return r
            End Get
        End Property
        Friend Property Owner As Worksheet
        Friend ReadOnly Property Used As SortedDictionary(Of Integer, WorksheetRow)
            Get
                Return m_Rows
            End Get
        End Property
    End Class

    Partial Public Class Worksheet
        Friend Sub New(name As String)
            Me.Name = name
            Rows.Owner = Me
            Columns.Owner = Me
        End Sub
        Public Property Name As String
        Public ReadOnly Property Rows As New WorksheetRowCollection()
    End Class

    Public Class WorksheetCollection
        Inherits System.Collections.ObjectModel.Collection(Of Worksheet)
        Public Overloads Function Add(name As String) As Worksheet
            Dim w As New Worksheet(name)
            Add(w)
            Return w
        End Function
        Default Public Overloads ReadOnly Property Item(name As String) As Worksheet
            Get
                Return Me.First(Function(w) w.Name = name)
            End Get
        End Property
    End Class

    Public Class WindowOptions
        Private ReadOnly m_Workbook As Workbook
        Private m_Selected As Worksheet
        Friend Sub New(workbook As Workbook)
            m_Workbook = workbook
        End Sub
        Public Property SelectedWorksheet As Worksheet
            Get
                If m_Selected Is Nothing AndAlso m_Workbook.Worksheets.Count > 0 Then Return m_Workbook.Worksheets(0)
                Return m_Selected
            End Get
            Set(value As Worksheet)
                m_Selected = value
            End Set
        End Property
    End Class

    Public Class Workbook
        Public Sub New()
            WindowOptions = New WindowOptions(Me)
        End Sub
        Public Sub New(format As WorkbookFormat)
            Me.New()
            CurrentFormat = format
        End Sub
        Public ReadOnly Property Worksheets As New WorksheetCollection()
        Public ReadOnly Property WindowOptions As WindowOptions
        Public Property CurrentFormat As WorkbookFormat

        ''' <summary>Writes the workbook as an Excel 2003 XML spreadsheet.</summary>
        Public Sub Save(fileName As String)
            Using stream = File.Create(fileName)
                Save(stream)
            End Using
        End Sub

        ''' <summary>As Save(fileName); the callers pass no save options.</summary>
        Public Sub Save(fileName As String, saveOptions As Object)
            Save(fileName)
        End Sub

        Public Sub Save(stream As Stream)
            Dim ns = "urn:schemas-microsoft-com:office:spreadsheet"
            Using w = XmlWriter.Create(stream, New XmlWriterSettings() With {.Indent = True})
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("Workbook", ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, ns)
                For Each sheet In Worksheets
                    w.WriteStartElement("Worksheet", ns)
                    w.WriteAttributeString("ss", "Name", ns, sheet.Name)
                    w.WriteStartElement("Table", ns)
                    For Each rowPair In sheet.Rows.Used
                        w.WriteStartElement("Row", ns)
                        w.WriteAttributeString("ss", "Index", ns, (rowPair.Key + 1).ToString())
                        For Each cellPair In rowPair.Value.Cells.Used
                            Dim v = cellPair.Value.Value
                            w.WriteStartElement("Cell", ns)
                            w.WriteAttributeString("ss", "Index", ns, (cellPair.Key + 1).ToString())
                            w.WriteStartElement("Data", ns)
                            Dim isNumber = TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single
                            w.WriteAttributeString("ss", "Type", ns, If(isNumber, "Number", "String"))
                            If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then
                                w.WriteString(If(TypeOf v Is Date, CDate(v).ToString("s"), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                            End If
                            w.WriteEndElement()
                            w.WriteEndElement()
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
        End Sub
    End Class

End Namespace
