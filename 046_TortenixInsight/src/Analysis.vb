Imports System.Text

Public Class AnalysisBase
    Public Shared Connections As List(Of Connector.Connection) = New List(Of Connector.Connection)
    Public Shared ConnectionsModified As Boolean = False
    Public Shared StandAloneMode As Boolean = True
    Public Shared Console As frmAnalysis
    Public Shared ModuleDefinition As TortenixInsight

    ''' <summary>
    ''' Public Analysis Tab Type Enumerator
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TabType
        DataGrid
        Chart
        Document
    End Enum

    ''' <summary>
    ''' Flips the high bit of each character's code. Codes below 128 go up by 128 and codes
    ''' above 128 go down by 128, so for codes 0 to 127 and 129 to 255 running the function
    ''' twice gives back the original text. Empty text returns empty.
    ''' </summary>
    Public Shared Function SimpleCrypt(Text As String) As String
        Dim nloop As Integer
        Dim dummy As String = ""
        Dim maxlen As Integer
        maxlen = Len(Text)
        For nloop = 1 To maxlen
            ' Asc works in the system's ANSI code page, so for non-ASCII characters the result
            ' depends on that code page.
            If Asc(Mid(Text, nloop, 1)) < 128 Then
                dummy = Asc(Mid(Text, nloop, 1)) + 128
            ElseIf Asc(Mid(Text, nloop, 1)) > 128 Then
                dummy = Asc(Mid(Text, nloop, 1)) - 128
            End If
            Mid(Text, nloop, 1) = Chr(dummy)
        Next
        SimpleCrypt = Text
    End Function
End Class

''' <summary>
''' One column condition, written in the bracketed-name and quoted-literal syntax of DataColumn
''' expressions.
''' </summary>
Public Class TortenixColumnFilter
    Public Property DataType As Type
    Public Property ColumnName As String
    Public Property MatchType As ColumnFilterComparisonOperator
    Public Property ComparisonValue As Object

    Public Enum ColumnFilterComparisonOperator
        EqualTo
        NotEqualTo
        GreaterThan
        GreaterThanOrEqualTo
        LessThan
        LessThanOrEqualTo
    End Enum

    Public Sub New(ColumnName As String, MatchType As ColumnFilterComparisonOperator, DataType As Type, ComparisonValue As Object)
        Me.ColumnName = ColumnName
        Me.MatchType = MatchType
        Me.ComparisonValue = ComparisonValue
        Me.DataType = DataType
    End Sub

    ''' <summary>
    ''' For example, column Amount with GreaterThan, Double and 5 gives "[Amount]&gt;5". Column
    ''' Name with EqualTo, String and O'Neil gives "[Name]='O''Neil'". ComparisonValue must not
    ''' be Nothing, because ToString is called on it.
    ''' </summary>
    Public Function GetFilterString() As String
        Dim sb As New StringBuilder
        sb.Append(String.Format("[{0}]", Me.ColumnName))
        Select Case Me.MatchType
            Case ColumnFilterComparisonOperator.EqualTo
                sb.Append("=")
            Case ColumnFilterComparisonOperator.GreaterThan
                sb.Append(">")
            Case ColumnFilterComparisonOperator.GreaterThanOrEqualTo
                sb.Append(">=")
            Case ColumnFilterComparisonOperator.LessThan
                sb.Append("<")
            Case ColumnFilterComparisonOperator.LessThanOrEqualTo
                sb.Append("<=")
            Case ColumnFilterComparisonOperator.NotEqualTo
                sb.Append("<>")
        End Select
        ' DataType must be set. Its full name is matched in lower case, so Date, Boolean and
        ' every type not listed here get the quoted form.
        Select Case DataType.ToString.ToLower
            Case "system.byte", "system.int16", "system.int32", "system.int64", "system.bigint", _
               "system.double", "system.decimal", "system.single"
                'numeric value no formatting required
                sb.Append(Me.ComparisonValue.ToString)
            Case Else
                'string formatting required.
                sb.Append(String.Format("'{0}'", Me.ComparisonValue.ToString.Replace("'", "''")))
        End Select
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Each item's data value is the operator's integer value and its display text is the
    ''' operator's name.
    ''' </summary>
    Public Function GetMatchTypeValueList() As Infragistics.Win.ValueList
        Dim vlFilterMatchType As New Infragistics.Win.ValueList
        Dim tNames As String() = [Enum].GetNames(GetType(ColumnFilterComparisonOperator))
        Dim tValues As Integer() = [Enum].GetValues(GetType(ColumnFilterComparisonOperator))
        ' GetNames and GetValues both list members in the order of their values, so index i
        ' pairs a name with its own value.
        For i As Integer = 0 To tNames.Length - 1
            vlFilterMatchType.ValueListItems.Add(tValues(i), tNames(i))
        Next
        GetMatchTypeValueList = vlFilterMatchType
    End Function
End Class

''' <summary>
''' Shows RTF cells as plain text. Only the EditorToDisplay direction changes a value; the other
''' directions pass it through.
''' </summary>
Public Class rtfDataFilter
    Implements Infragistics.Win.IEditorDataFilter

    Private m_SQLCmdSchemaTable As DataTable

    ''' <summary>
    ''' The schema table needs one row per grid column, in column order, and an isRTF column.
    ''' </summary>
    Sub New(ByVal SQLCmdSchemaTable As DataTable)
        Me.m_SQLCmdSchemaTable = SQLCmdSchemaTable
    End Sub

    Public Shadows Function Convert(ByVal conversionArgs As Infragistics.Win.EditorDataFilterConvertArgs) As Object Implements Infragistics.Win.IEditorDataFilter.Convert
        Select Case conversionArgs.Direction
            Case Infragistics.Win.ConversionDirection.EditorToOwner
                Return conversionArgs.Value
            Case Infragistics.Win.ConversionDirection.OwnerToEditor
                Return conversionArgs.Value
            Case Infragistics.Win.ConversionDirection.DisplayToEditor
                Return conversionArgs.Value
            Case Infragistics.Win.ConversionDirection.EditorToDisplay
                Try
                    If conversionArgs.Value IsNot Nothing Then
                        conversionArgs.Handled = True
                        conversionArgs.IsValid = True
                        ' The cell's column index picks the schema row, so reordering the
                        ' grid's columns or the schema rows breaks the lookup.
                        Dim ColSchemaRow As DataRow = Me.m_SQLCmdSchemaTable.Rows(DirectCast(conversionArgs.Context, Infragistics.Win.UltraWinGrid.UltraGridCell).Column.Index)
                        If ColSchemaRow.Item("isRTF") = True Then
                            If conversionArgs.Value = "" Then Return ""
                            Dim tRTFBox As New RichTextBox
                            ' Code 123 is '{'. Only text starting with it is parsed as RTF;
                            ' other text in an RTF column is shown unchanged.
                            If Asc(conversionArgs.Value) = 123 Then
                                tRTFBox.Rtf = conversionArgs.Value
                                Return tRTFBox.Text
                            Else
                                Return conversionArgs.Value
                            End If
                        Else
                            Return conversionArgs.Value
                        End If
                    Else
                        Return ""
                    End If
                Catch ex As Exception
                    Return ""
                End Try
        End Select
        Return ""
    End Function
End Class

''' <summary>
''' Reads a delimited text file into a DataTable. Column types are inferred from the first
''' lines, then every line is loaded.
''' </summary>
Public Class TextParser

    Public Event Progress(ByVal sender As Object, ByVal EventArgs As TextParserProgressEventArgs)

    Protected Friend Class ColumnInfo
        Protected Friend ColumnName As String
        Protected Friend ColumnDataType As Type
        Protected Friend Sub New(ByVal ColumnName As String, ByVal ColumnDataType As Type)
            Me.ColumnName = ColumnName
            Me.ColumnDataType = ColumnDataType
        End Sub
    End Class

    Private dtTable As DataTable

    ''' <summary>
    ''' Returns Nothing if the file does not exist. The file is opened twice: once to infer the
    ''' columns, once to load the rows.
    ''' </summary>
    Function Convert(ByVal FileName As String, ByVal FirstRowContainsColumnNames As Boolean, ByVal Delimiter As String) As DataTable
        'Confirm that the file actually exists
        If Not System.IO.File.Exists(FileName) Then
            Exit Function
        Else
            'Create a new datatable
            dtTable = New DataTable
            Dim rClean As System.Text.RegularExpressions.Regex
            ' The pattern matches a delimiter only when it is followed by an even number of
            ' quotes up to the end of the line, so delimiters inside quoted text do not split
            ' the line. With no delimiter given, any whitespace splits.
            If Delimiter = "" Then
                rClean = New System.Text.RegularExpressions.Regex("\s(?=([^""]*""[^""]*"")*(?![^""]*""))")
            Else
                ' Delimiter is inserted into the pattern as is, so a regex metacharacter such
                ' as "|" or "." must be passed already escaped.
                rClean = New System.Text.RegularExpressions.Regex(Delimiter & "(?=([^\""]*\""[^\""]*\"")*(?![^\""]*\""))")
            End If
            'Analyse the data in the file to establish column information
            AnalyseData(FileName, FirstRowContainsColumnNames, rClean)
            'Read the data into the datatable
            ReadData(FileName, FirstRowContainsColumnNames, rClean)
            Return dtTable
        End If
    End Function

    ''' <summary>
    ''' Every column starts as Double. It narrows to Date if a value is not numeric but is a
    ''' date, and to String otherwise. A Date column narrows to String on any value that is not
    ''' a date. A type never widens back.
    ''' </summary>
    Private Sub AnalyseData(ByVal FileName As String, ByVal FirstRowContainsColumnNames As Boolean, ByVal r As System.Text.RegularExpressions.Regex)
        'Create a new streamreader on the file
        Dim streamReader As New System.IO.StreamReader(FileName, True)
        'Create a new column list
        Dim colList As New List(Of ColumnInfo)
        Dim prevMatchIndex As Integer
        Dim colIndex As Integer
        Dim cellValue As String
        'Get the first line from the streamreader
        Dim tLine As String = NextLine(streamReader)
        Dim AnalysisLineNo As Integer = 0
        'Loop through the first 50 rows of data
        Do Until tLine = "" Or AnalysisLineNo >= 50
            'Are we analysing the first line in the data
            If AnalysisLineNo = 0 Then
                'If yes then analyse the first line in the file being read to establish columns
                For Each m As System.Text.RegularExpressions.Match In r.Matches(tLine)
                    cellValue = tLine.Substring(prevMatchIndex, m.Index - prevMatchIndex)
                    cellValue = cellValue.Trim(New Char() {""""c})
                    'The file has column names in the first line of data
                    If FirstRowContainsColumnNames Then
                        Try
                            'Try to add the first line column name
                            colList.Add(New ColumnInfo(cellValue, GetType(Double)))
                        Catch ex As Exception
                            'Otherwise use a generated column name
                            colList.Add(New ColumnInfo("Col_" & colIndex, GetType(Double)))
                        End Try
                    Else
                        'The file does not have column names in the first line of data
                        colList.Add(New ColumnInfo("Col_" & colIndex, GetType(Double)))
                    End If
                    prevMatchIndex = m.Index + 1
                    colIndex = colIndex + 1
                Next
                'Get the last column in the file with specific boundary logic
                cellValue = tLine.Substring(prevMatchIndex, tLine.Length - prevMatchIndex - 1)
                cellValue = cellValue.Trim(New Char() {""""c})
                'Try to add the last column name information 
                If FirstRowContainsColumnNames Then
                    Try
                        'Try to add the first line column name
                        colList.Add(New ColumnInfo(cellValue, GetType(Double)))
                    Catch ex As Exception
                        'Otherwise use a generated column name
                        colList.Add(New ColumnInfo("Col_" & colIndex, GetType(Double)))
                    End Try
                Else
                    'The file does not have column names in the first line of data
                    colList.Add(New ColumnInfo("Col_" & colIndex, GetType(Double)))
                End If
            End If

            'Analyse Columns
            If Not FirstRowContainsColumnNames Or (FirstRowContainsColumnNames And AnalysisLineNo > 0) Then
                prevMatchIndex = 0
                colIndex = 0
                For Each m As System.Text.RegularExpressions.Match In r.Matches(tLine)
                    cellValue = tLine.Substring(prevMatchIndex, m.Index - prevMatchIndex)
                    cellValue = cellValue.Trim(New Char() {""""c})
                    ' The first line fixes the column count. Extra cells on later lines are
                    ' ignored.
                    If colIndex < colList.Count Then
                        If colList(colIndex).ColumnDataType Is GetType(Double) Then
                            If Not IsNumeric(cellValue) Then
                                'Value not numeric
                                If IsDate(cellValue) Then
                                    'Value is not null but it is a date, so change the column type to a date
                                    colList(colIndex).ColumnDataType = GetType(Date)
                                Else
                                    'Value is neither date or numeric so change the column type to a string
                                    colList(colIndex).ColumnDataType = GetType(String)
                                End If
                            End If
                        ElseIf colList(colIndex).ColumnDataType Is GetType(Date) Then
                            If Not IsDate(cellValue) Then
                                'Value is not a date, so change the column type to a string
                                colList(colIndex).ColumnDataType = GetType(String)
                            End If
                        End If
                    End If
                    prevMatchIndex = m.Index + 1
                    ' Only the increment matters; the result of Math.Max is discarded.
                    Math.Max(Threading.Interlocked.Increment(colIndex), colIndex - 1)
                Next
                'Analyse last column
                cellValue = tLine.Substring(prevMatchIndex, tLine.Length - prevMatchIndex)
                cellValue = cellValue.Trim(New Char() {""""c})
                If colIndex < colList.Count Then
                    If colList(colIndex).ColumnDataType Is GetType(Double) Then
                        If Not IsNumeric(cellValue) Then
                            'Value not numeric
                            If IsDate(cellValue) Then
                                'Value is not null but it is a date, so change the column type to a date
                                colList(colIndex).ColumnDataType = GetType(Date)
                            Else
                                'Value is neither date or numeric so change the column type to a string
                                colList(colIndex).ColumnDataType = GetType(String)
                            End If
                        End If
                    ElseIf colList(colIndex).ColumnDataType Is GetType(Date) Then
                        If Not IsDate(cellValue) Then
                            'Value is not a date, so change the column type to a string
                            colList(colIndex).ColumnDataType = GetType(String)
                        End If
                    End If
                End If
            End If
            ' The header counts toward the limit of 50, so with a header only 49 data lines
            ' are sampled.
            AnalysisLineNo += 1
            tLine = NextLine(streamReader)
        Loop
        ' Columns are created only after sampling, with their final types.
        For Each col As ColumnInfo In colList
            dtTable.Columns.Add(col.ColumnName, col.ColumnDataType)
        Next
    End Sub

    ''' <summary>
    ''' Reading stops at the first empty line.
    ''' </summary>
    Private Sub ReadData(ByVal FileName As String, ByVal FirstRowContainsColumnNames As Boolean, ByVal r As System.Text.RegularExpressions.Regex)
        'Create a new streamreader on the file
        Dim streamReader As New System.IO.StreamReader(FileName, True)
        'Get the first line from the streamreader
        Dim tLine As String = NextLine(streamReader)
        'Declare variable for the previous match index
        Dim prevMatchIndex As Integer
        'Declare variable for the column index
        Dim colIndex As Integer
        Dim LineIndex As Integer = 0
        'Declare a variable to hold the value of the cell currently being processed
        Dim cellValue As String
        'Loop while the value of the read line is not empty
        Do Until tLine = ""
            'If the file does not contain column names in the first line, or this is line > 0 and the file has
            'column names, then process the delimited data contained in that line
            If (Not FirstRowContainsColumnNames Or (FirstRowContainsColumnNames And LineIndex > 0)) Then
                'Loop through each of the Regex matches in the line of data within the file
                prevMatchIndex = 0
                colIndex = 0
                'Create a new row for the datatable
                Dim tRow As DataRow = dtTable.NewRow
                For Each m As System.Text.RegularExpressions.Match In r.Matches(tLine)
                    'Set the cell value
                    cellValue = tLine.Substring(prevMatchIndex, m.Index - prevMatchIndex)
                    cellValue = cellValue.Trim(New Char() {""""c})
                    'Only set the value if the column index is within the columns of the table
                    If colIndex < dtTable.Columns.Count Then tRow.Item(colIndex) = cellValue
                    prevMatchIndex = m.Index + 1
                    Math.Max(Threading.Interlocked.Increment(colIndex), colIndex - 1)
                Next
                'Set the value of the last column in the data
                cellValue = tLine.Substring(prevMatchIndex, tLine.Length - prevMatchIndex - 1)
                cellValue = cellValue.Trim(New Char() {""""c})
                If colIndex < dtTable.Columns.Count Then tRow.Item(colIndex) = cellValue
                'Add the new row containing the data to the datatable
                dtTable.Rows.Add(tRow)
            End If
            LineIndex += 1
            tLine = NextLine(streamReader)
            ' LineNo is the number of lines read so far, header included, starting at 1.
            RaiseEvent Progress(Me, New TextParserProgressEventArgs(LineIndex))
        Loop
    End Sub

    ''' <summary>
    ''' Reads one character at a time up to a line feed, which is consumed but not returned.
    ''' Returns "" at end of file or for a blank line.
    ''' </summary>
    Private Function NextLine(stream As System.IO.StreamReader) As String
        Dim nextC As Integer = stream.Read
        Dim sb As New System.Text.StringBuilder
        If nextC <> 10 Then
            Do Until nextC = -1 Or nextC = 10
                ' '[' and ']' become '"', so bracketed fields are treated as quoted by the
                ' split pattern and lose their brackets when quotes are trimmed.
                If nextC = AscW("["c) Then
                    nextC = AscW(""""c)
                End If
                If nextC = AscW("]"c) Then
                    nextC = AscW(""""c)
                End If
                sb.Append(Chr(nextC))
                nextC = stream.Read
            Loop
        End If
        Return sb.ToString
    End Function
End Class

''' <summary>
''' LineNo counts the lines read so far, header included.
''' </summary>
Public Class TextParserProgressEventArgs
    Inherits System.EventArgs

    Public LineNo As Integer

    Sub New(LineNo As Integer)
        Me.LineNo = LineNo
    End Sub
End Class
