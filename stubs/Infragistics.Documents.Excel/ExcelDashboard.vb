' Stand-in for members of Infragistics.Documents.Excel of the commercial document library that the V4
' dashboard (006) calls when it writes workbooks, which can't be had: cell fonts, frozen panes,
' column widths and the workbook's format.

Namespace Infragistics.Documents.Excel

    Public Enum ExcelDefaultableBoolean
        [Default] = 0
        [True]
        [False]
    End Enum

    Public Enum FontUnderlineStyle
        [Default] = 0
        None
        [Single]
        [Double]
        SingleAccounting
        DoubleAccounting
    End Enum

    Public Enum WorksheetColumnWidthUnit
        Character256 = 0
        Character
        CharacterPaddingExcluded
        Pixel
        Point
        Twip
    End Enum

    Public Class WorkbookFont
        Public Property Name As String
        Public Property Height As Integer
        Public Property Bold As ExcelDefaultableBoolean
        Public Property Italic As ExcelDefaultableBoolean
        Public Property UnderlineStyle As FontUnderlineStyle
    End Class

    Partial Public Class WorksheetCellFormat
        Public ReadOnly Property Font As New WorkbookFont()
    End Class

    Partial Public Class WorksheetCell
        Private m_CellFormat As WorksheetCellFormat
        ''' <summary>The cell's number format and font.</summary>
        Public ReadOnly Property CellFormat As WorksheetCellFormat
            Get
                If m_CellFormat Is Nothing Then m_CellFormat = New WorksheetCellFormat()
                Return m_CellFormat
            End Get
        End Property
    End Class

    Partial Public Class WorksheetColumn
        ''' <summary>Sets the width, kept in 256ths of a character (about 7 pixels or 5.25 points a character).</summary>
        Public Sub SetWidth(value As Double, units As WorksheetColumnWidthUnit)
            Dim characters As Double
            Select Case units
                Case WorksheetColumnWidthUnit.Character256 : characters = value / 256
                Case WorksheetColumnWidthUnit.Pixel : characters = value / 7
                Case WorksheetColumnWidthUnit.Point : characters = value / 5.25
                Case WorksheetColumnWidthUnit.Twip : characters = value / 105
                Case Else : characters = value
            End Select
            Width = CInt(Math.Round(characters * 256))
        End Sub
    End Class

    Public Class FrozenPaneSettings
        Public Property FrozenRows As Integer
        Public Property FrozenColumns As Integer
    End Class

    Public Class WorksheetDisplayOptions
        Public ReadOnly Property FrozenPaneSettings As New FrozenPaneSettings()
        Public Property PanesAreFrozen As Boolean
    End Class

    Partial Public Class Worksheet
        Public ReadOnly Property DisplayOptions As New WorksheetDisplayOptions()
    End Class

    Partial Public Class Workbook
        Public Sub SetCurrentFormat(format As WorkbookFormat)
            CurrentFormat = format
        End Sub
    End Class

End Namespace
