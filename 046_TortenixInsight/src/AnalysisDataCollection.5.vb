' Loads the first worksheet of the connection's Excel file into a DataTable, deriving column names
' and types from its header row and column formats, and binds the result to the analysis grid. It
' also records a per-column schema table and advances the console's progress bar as rows are read.
' It also provides handlers that show or hide every column in the column chooser's grid, and a
' shared routine that links adjacent DataSet tables through matching Guid columns. Status panel
' updates run only while the console form is still alive.
Imports System.IO
Imports Tortenix.Reports
Imports System.Text.RegularExpressions
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Excel.CalcEngine
Imports Infragistics.Win.UltraWinStatusBar

Partial Public Class AnalysisDataCollection
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Event signatures the control uses to report page changes, data reads, designer activity,
    ''' mouse clicks, printing progress and tab type switches to its host.
    ''' </summary>
    Public Delegate Sub CurrentPageChangedEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub DataReadEventHandler(ByVal sender As Object, ByVal e As ReadReportData_EventArgs)
    Public Delegate Sub DefinitionDesignFieldExplorerSelectedEventHandler(ByVal Sender As Object, ByVal e As DesignUIToolBoxItemSelected_EventArgs)
    Public Delegate Sub DefinitionDesignModifiedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub DefinitionDesignSelectedObjectsChangedEventHandler(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)
    Public Delegate Sub DefinitionDesignUIElementMouseOverEventHandler(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementMouseOver_EventArgs)
    Public Delegate Sub MouseClickedEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub PrintProgressEventHandler(ByVal Sender As Object, ByVal e As PrintDocument_EventArgs)
    Public Delegate Sub TabTypeChangedEventHandler(ByVal NewTabType As AnalysisBase.TabType)

    ''' <summary>
    ''' This class will hold columns for the datasets
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DataCollectionColumn
        ''' <summary>
        ''' Identifies the grid column this saved layout entry applies to; the other properties hold
        ''' that column's sort, visibility, grouping, width and caption.
        ''' </summary>
        Public Property Key As String
        Public Property SortIndicator As Short
        Public Property Hidden As Boolean
        Public Property IsGroupByColumn As Boolean
        Public Property Width As Short
        Public Property Caption As String
    End Class

    ''' <summary>
    ''' This class will hold summary infomation about the data collection
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DataCollectionSummary
        Public Property SourceColumnKey As String
        ''' <summary>
        ''' Stored as a plain Integer rather than a typed enumeration value.
        ''' </summary>
        Public Property SummaryType As Integer
    End Class


    ''' <summary>
    ''' Says which kind of derived result, if any, a collection holds; None marks ordinary source
    ''' data.
    ''' </summary>
    Public Enum enumDerivedType
        None
        Summary
        Dataset
        Pivot
        CrossReference
    End Enum


    Private Sub LoadExcel()
        'Read in the contents of the excel file into the connnection results
        Dim dtExcel As New DataTable

        Dim wbExcel As Workbook = Nothing
        ' The file path comes from the parent workspace's connection, so that connection must be
        ' set before this runs.
        Dim fiDataFile As New FileInfo(ParentWorkspace.Connection.FileName)
        'Check if the excel spreadsheet its open elsewhere.
        'If open an exception will be returned thus in the ELSE a new suitable exception will be raised 
        If fiDataFile.Exists Then
            ' Opening and closing a read stream only tests whether the file can be opened; a lock
            ' held by another program surfaces here as the "in use" exception. A missing file
            ' skips the test and fails in Workbook.Load instead.
            Try
                Dim sStreamReader As Stream = fiDataFile.OpenRead
                sStreamReader.Close()


            Catch ex As Exception
                Throw New Exception("The Excel Spreadsheet is in use - Please Close it and try again", ex)
            End Try
        End If
        ' Any failure from Workbook.Load, not only FileNotFoundException, leaves this method
        ' unwrapped, because the one handler simply rethrows.
        Try
            wbExcel = Workbook.Load(ParentWorkspace.Connection.FileName)
        Catch ex As System.IO.FileNotFoundException
            Throw

        End Try

        Try


            If Not wbExcel Is Nothing Then


                'Read in the whole collection 
                dtExcel = New DataTable
                'Loop through the appropriate number of Columns

                Dim iFirstRow, iLastRow, iFirstCol, iLastColumn As Integer

                'get the number of rows
                iFirstRow = 0
                ' Because the bounds start at zero and cell indexes are never negative, Math.Min
                ' keeps the first row and column at zero, so the table always starts at the
                ' sheet's top-left cell, blank leading rows and columns included.
                iLastRow = 0
                iFirstCol = 0
                iLastColumn = 0
                For Each excelRows In wbExcel.Worksheets(0).Rows
                    For Each excelCell In excelRows.Cells
                        iFirstRow = Math.Min(iFirstRow, excelCell.RowIndex)
                        iLastRow = Math.Max(iLastRow, excelCell.RowIndex)
                        iFirstCol = Math.Min(iFirstCol, excelCell.ColumnIndex)
                        iLastColumn = Math.Max(iLastColumn, excelCell.ColumnIndex)

                    Next
                Next

                If iLastRow < 0 AndAlso iLastColumn < 0 Then Exit Sub
                AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 0
                ' One step per sheet row; data in rows 0 through 9 gives a maximum of 10.
                AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Maximum = iLastRow + 1

                ' Schema rows are added only for columns built from a header row; fallback "ColN"
                ' columns get none.
                Dim dtSchema As New DataTable
                dtSchema.TableName = "ExcelTable"
                dtSchema.Columns.Add(New DataColumn("BaseTableName", GetType(String)))
                dtSchema.Columns.Add(New DataColumn("BaseColumnName", GetType(String)))
                dtSchema.Columns.Add(New DataColumn("ColumnOrdinal", GetType(Integer)))
                dtSchema.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))

                dsSchemaInfo = New DataSet
                dsSchemaInfo.Tables.Add(dtSchema)
                For i As Integer = iFirstCol To iLastColumn

                    Dim dc As DataColumn


                    If ParentWorkspace.Connection.FirstRowContainsColumnNames Then


                        ' Fallback name when the header cell is empty; column 3 becomes "Col3".
                        Dim sColumnName As String = "Col" & CStr(i)
                        If Not wbExcel.Worksheets(0).Rows(iFirstRow).Cells(i).Value Is Nothing Then


                            ' Each non-word character becomes an underscore, so a header of "Unit
                            ' Price" gives "Unit_Price".
                            sColumnName = wbExcel.Worksheets(0).Rows(iFirstRow).Cells(i).Value.ToString
                            'remove the offending characters
                            sColumnName = System.Text.RegularExpressions.Regex.Replace(sColumnName, "[\W]", "_")


                        End If
                        Dim sBaseName As String = sColumnName
                        Dim iSuffix As Integer = 1
                        ' Makes names unique by suffix: a second "Amount" becomes "Amount_2" and a
                        ' third "Amount_3".
                        Do While dtExcel.Columns.Contains(sColumnName)
                            iSuffix += 1
                            sColumnName = sBaseName & "_" & CStr(iSuffix)
                        Loop
                        Try
                            ' The column type comes from the sheet column's cell format: a format
                            ' starting with "0" gives Decimal, exactly "m/d/yy" gives DateTime,
                            ' and anything else leaves the DataColumn default of String.
                            If Mid(wbExcel.Worksheets(0).Columns(i).CellFormat.FormatString, 1, 1) = "0" Then
                                dc = New DataColumn(sColumnName, GetType(Decimal))

                            ElseIf wbExcel.Worksheets(0).Columns(i).CellFormat.FormatString = "m/d/yy" Then
                                dc = New DataColumn(sColumnName, GetType(System.DateTime))
                            Else
                                dc = New DataColumn(sColumnName)
                            End If
                            ' build the schema row for the column;.
                            Dim drSchemaRow As DataRow = dtSchema.NewRow
                            drSchemaRow("BaseTableName") = "ExcelTable"
                            drSchemaRow("BaseColumnName") = dc.ColumnName
                            drSchemaRow("ColumnOrdinal") = i
                            drSchemaRow("isRTF") = False 'excel is always false
                            dtSchema.Rows.Add(drSchemaRow)


                        Catch ex As Exception
                            ' If reading the format fails, the column keeps only a positional name
                            ' and has no schema row.
                            dc = New DataColumn("Col" & CStr(i))
                        End Try
                    Else
                        dc = New DataColumn("Col" & CStr(i))
                    End If


                    dtExcel.Columns.Add(dc)
                Next i
                Dim dr As DataRow


                Dim iStartingFrom As Integer = iFirstRow
                ' Skips the header row so its captions are not loaded as data.
                If ParentWorkspace.Connection.FirstRowContainsColumnNames Then iStartingFrom += 1

                For iRow As Integer = iStartingFrom To iLastRow

                    dr = dtExcel.NewRow

                    For iCol As Integer = iFirstCol To iLastColumn

                        ' Cells are addressed by absolute sheet column, which matches the
                        ' DataTable ordinal only because the first column is always zero.
                        Dim v As Object = wbExcel.Worksheets(0).Rows(iRow).Cells(iCol).Value

                        Try
                            ' Empty cells and the text "null" in any case become 0 in Decimal
                            ' columns, DBNull in date columns and an empty string elsewhere.
                            If v Is Nothing OrElse v.ToString.ToLower = "null" Then
                                If dtExcel.Columns(iCol).DataType Is GetType(Decimal) Then
                                    dr(iCol) = 0
                                ElseIf dtExcel.Columns(iCol).DataType Is GetType(System.DateTime) Then
                                    dr(iCol) = DBNull.Value

                                Else
                                    dr(iCol) = ""
                                End If
                            Else
                                If dtExcel.Columns(iCol).DataType Is GetType(System.DateTime) Then
                                    ' Date columns hold Excel serial numbers, converted using the
                                    ' workbook's own date system.
                                    dr(iCol) = Infragistics.Documents.Excel.CalcEngine.ExcelCalcValue.ExcelDateToDateTime(wbExcel, CType(v, Double))
                                Else
                                    dr(iCol) = v
                                End If
                            End If
                        Catch ex As Exception
                            ' This wrapper is caught by the outer handler and wrapped once more
                            ' with the same message.
                            Throw New Exception("The Excel Spreadsheet cannot be Read", ex)
                        End Try


                    Next iCol
                    dtExcel.Rows.Add(dr)
                    ' One step per loaded row; with a header row the bar stops one short of its
                    ' maximum.
                    AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value += 1

                Next iRow
            End If

            Dim dsExcel As New DataSet
            dsExcel.Tables.Add(dtExcel)
            ' The table is wrapped in a new DataSet before binding, and row summaries are enabled
            ' for the grid.
            dgAnalysis.DataSource = dsExcel
            dgAnalysis.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.True
        Catch ex As Exception
            Throw New Exception("The Excel Spreadsheet cannot be Read", ex)
        End Try
    End Sub
    Private Sub btnColumnsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnsAll.Click
        ' Acts only on the first band of the grid the column chooser is attached to.
        For Each col In dgColumnChooser.SourceGrid.DisplayLayout.Bands(0).Columns

            col.Hidden = False
        Next

    End Sub

    Private Sub btnColumnsNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnsNone.Click
        For Each col In dgColumnChooser.SourceGrid.DisplayLayout.Bands(0).Columns

            col.Hidden = True
        Next
    End Sub

    ''' <summary>
    ''' The parameter is typed Object, so Tables and Relations are late-bound; anything that is not
    ''' a DataSet is ignored.
    ''' </summary>
    Public Shared Sub BuildDefaultRelationShips(ByVal ds As Object)
        'Establish the Relationships
        'At present we are searching for single Guid columns that relate both tables
        'Trap the thing being passed here
        If TypeOf ds Is DataSet Then
            ' Only neighbouring tables are paired (0 with 1, 1 with 2, and so on); with fewer than
            ' two tables the loop does not run.
            For ctr As Integer = 0 To ds.Tables.Count - 2
                Dim dt1 As DataTable = ds.Tables(ctr)
                Dim dt2 As DataTable = ds.Tables(ctr + 1)
                Dim GuidColsPrimary As New List(Of DataColumn)
                Dim GuidColsSecondary As New List(Of DataColumn)

                For Each column As DataColumn In dt1.Columns
                    ' A column pairs with the first Guid column of the same name in the next
                    ' table; the inner Exit For stops further matching in that table.
                    If column.DataType Is GetType(System.Guid) Then

                        For Each ColumnInner As DataColumn In dt2.Columns
                            If ColumnInner.DataType Is GetType(System.Guid) Then
                                'We have names that match and both data sets have columns of the GUID type. 
                                If column.ColumnName = ColumnInner.ColumnName Then
                                    GuidColsPrimary.Add(column)
                                    GuidColsSecondary.Add(ColumnInner)
                                    Exit For 'stop searching for matches in the inner loop
                                End If
                            End If
                        Next

                    End If

                Next
                ' Now we can build a relationship 
                If GuidColsPrimary.Count <> 0 Then

                    ' The lists are copied into arrays because the DataRelation constructor takes
                    ' arrays of parent and child columns in matching order.
                    Dim aPrimaryKeys(GuidColsPrimary.Count - 1) As DataColumn
                    Dim aSecondaryKeys(GuidColsSecondary.Count - 1) As DataColumn
                    Dim ictr As Integer = 0
                    For Each col As DataColumn In GuidColsPrimary
                        aPrimaryKeys(ictr) = col
                        ictr += 1

                    Next
                    ictr = 0
                    For Each col As DataColumn In GuidColsSecondary
                        aSecondaryKeys(ictr) = col
                        ictr += 1
                    Next

                    ' Named "Parent_Child" from the two table names, for example "Orders_Lines";
                    ' False means no unique or foreign key constraints are created, so existing
                    ' data is not checked against the relation.
                    Dim drc As New DataRelation(dt1.TableName & "_" & dt2.TableName, aPrimaryKeys, aSecondaryKeys, False)
                    ds.Relations.Add(drc)
                End If

            Next
        End If
    End Sub

    Private Sub UpdateStatusPanel(ByVal PanelName As String, ByVal Message As String)
        ' Skips the update once the console form is disposed, so late progress messages cannot
        ' touch a closed status bar.
        If AnalysisBase.Console.IsDisposed = False Then

            AnalysisBase.Console.StatusBar.Panels(PanelName).Text = Message

        End If
    End Sub

    Private Sub UpdateStatusPercentage(ByVal PanelName As String, ByVal Value As Integer)
        If AnalysisBase.Console.IsDisposed = False Then
            ' The value is assigned directly without clamping, so it must stay within the panel's
            ' progress bar range.
            AnalysisBase.Console.StatusBar.Panels(PanelName).ProgressBarInfo.Value = Value
        End If
    End Sub

End Class
