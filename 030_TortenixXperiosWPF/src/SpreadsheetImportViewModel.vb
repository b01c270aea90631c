Imports System.Reflection
Imports Infragistics.Documents.Excel
Imports Tortenix.Xperios.ViewModels

''' <summary>
''' One filled-in template sheet of the data import wizard (DataImportViewModel). Each data row is
''' read into a record of SpreadsheetDataType, and the records are taken through validation,
''' cross-reference and commit. Every issue is logged against its sheet line and column.
''' </summary>
''' <remarks>
''' The template layout: the sheet name in row 0 cell 0, the template version in row 0 cell 2, the
''' column headings (the record's property names) in row 3, and the data from row 5 on.
''' </remarks>
Public Class SpreadsheetImportViewModel
    Inherits SpreadsheetViewModel
    Implements ISpreadsheetImportViewModel

    ''' <summary>
    ''' This maps each imported property name to its sheet column and date format. It is rebuilt
    ''' on every ValidateExcelAsync run.
    ''' </summary>
    Private ColProperties As Dictionary(Of String, SpeadsheetColumnMap)

    Private ReadOnly m_ValidationProgressMessages As New List(Of ValidationProgressMsg)

    Private m_Parent As IDataImportViewModel
    ''' <summary>
    ''' The wizard that holds this sheet. It must be set before any stage runs, as Processing
    ''' refreshes it.
    ''' </summary>
    Public Property Parent As IDataImportViewModel Implements ISpreadsheetImportViewModel.Parent
        Get
            Return m_Parent
        End Get
        Set(value As IDataImportViewModel)
            m_Parent = value
        End Set
    End Property

    Private m_ShowJoinTriangle As Boolean
    Public Property ShowJoinTriangle As Boolean Implements ISpreadsheetImportViewModel.ShowJoinTriangle
        Get
            Return m_ShowJoinTriangle
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ShowJoinTriangle, value) Then Me.RaisePropertyChanged("ShowJoinTriangle")
        End Set
    End Property

    Private m_IssuesFound As Integer
    Public Property IssuesFound As Integer Implements ISpreadsheetImportViewModel.IssuesFound
        Get
            Return m_IssuesFound
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_IssuesFound, value) Then Me.RaisePropertyChanged("IssuesFound")
        End Set
    End Property

    Private m_ValidationPassed As Boolean
    Public Property ValidationPassed As Boolean Implements ISpreadsheetImportViewModel.ValidationPassed
        Get
            Return m_ValidationPassed
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ValidationPassed, value) Then Me.RaisePropertyChanged("ValidationPassed")
        End Set
    End Property

    Private m_CrossRefPassed As Boolean
    Public Property CrossRefPassed As Boolean Implements ISpreadsheetImportViewModel.CrossRefPassed
        Get
            Return m_CrossRefPassed
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_CrossRefPassed, value) Then Me.RaisePropertyChanged("CrossRefPassed")
        End Set
    End Property

    Private m_CommitPassed As Boolean
    Public Property CommitPassed As Boolean Implements ISpreadsheetImportViewModel.CommitPassed
        Get
            Return m_CommitPassed
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_CommitPassed, value) Then Me.RaisePropertyChanged("CommitPassed")
        End Set
    End Property

    Private m_Processing As Boolean
    ''' <summary>
    ''' True while a stage runs. The wizard is refreshed on each change so its Next button
    ''' re-evaluates.
    ''' </summary>
    Public Property Processing As Boolean Implements ISpreadsheetImportViewModel.Processing
        Get
            Return m_Processing
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_Processing, value) Then
                Me.RaisePropertyChanged("Processing")
                Parent.Refresh()
            End If
        End Set
    End Property

    Private m_DataModelList As List(Of IImportModel)
    ''' <summary>
    ''' The records read from the sheet, in sheet order, valid or not. Validation rebuilds it.
    ''' </summary>
    Public Property DataModelList As List(Of IImportModel) Implements ISpreadsheetImportViewModel.DataModelList
        Get
            Return m_DataModelList
        End Get
        Set(value As List(Of IImportModel))
            If Me.ChangePropertyValue(Of List(Of IImportModel))(m_DataModelList, value) Then Me.RaisePropertyChanged("DataModelList")
        End Set
    End Property

    ''' <summary>
    ''' The first logged issue with its line number, or an empty string when there is none.
    ''' </summary>
    Public ReadOnly Property GetFirstErrorMessage As String Implements ISpreadsheetImportViewModel.GetFirstErrorMessage
        Get
            If m_ValidationProgressMessages.Count = 0 Then Return ""
            Return m_ValidationProgressMessages(0).MessageHeader
        End Get
    End Property

    Public Sub New()
        DataModelList = New List(Of IImportModel)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Clears the issues and the three Passed flags. DataModelList and its records stay as they
    ''' are, so cross-reference and commit can run again on the validated records.
    ''' </summary>
    Public Sub Reset() Implements ISpreadsheetImportViewModel.Reset
        ClearIssues()
        ValidationPassed = False
        CrossRefPassed = False
        CommitPassed = False
    End Sub

    Private Sub ClearIssues()
        m_ValidationProgressMessages.Clear()
        IssuesFound = 0
    End Sub

    Public Sub LogIssue(LineNo As Integer, ColNo As Integer, ColName As String, Message As String) Implements ISpreadsheetImportViewModel.LogIssue
        m_ValidationProgressMessages.Add(New ValidationProgressMsg With {.LineNo = LineNo, .ColNo = ColNo, .ColName = ColName, .Message = Message})
        IssuesFound += 1
    End Sub

    ''' <summary>
    ''' A row counts as empty when none of its cells holds a value.
    ''' </summary>
    Private Function IsEmptyRow(row As WorksheetRow) As Boolean
        Return row.Cells.All(Function(c) c.Value Is Nothing)
    End Function

    ''' <summary>
    ''' A cell is empty when its value is Nothing or converts to an empty string.
    ''' </summary>
    Private Function IsCellEmpty(row As WorksheetRow, ColNo As Integer) As Boolean
        Return row.Cells(ColNo).Value Is Nothing OrElse CStr(row.Cells(ColNo).Value) = ""
    End Function

    ''' <summary>
    ''' A blank cell counts as a valid empty date and returns True with Nothing. Any exception,
    ''' such as a slash date with fewer than three parts, returns False.
    ''' </summary>
    Private Function TryResolvedDate(row As WorksheetRow, ColProperty As SpeadsheetColumnMap, ByRef DateValue As Date?) As Boolean
        Try
            Dim CellValue As Object = row.Cells(ColProperty.ColNo).Value
            If CellValue Is Nothing OrElse CStr(CellValue) = "" Then
                DateValue = Nothing
                Return True
            End If
            If TypeOf CellValue Is Date Then
                DateValue = CDate(CellValue)
                Return True
            End If
            Dim StrDateVal As String = CStr(CellValue)
            If IsNumeric(StrDateVal) Then
                ' A numeric cell holds an Excel day serial. DateSerial lets the day overflow
                ' into later months, so serial n becomes 1 Jan 1900 plus (n - 2) days, the date
                ' Excel shows for it.
                DateValue = DateSerial(1900, 1, CInt(StrDateVal) - 1)
            Else
                Dim RtnDate As New Date
                Select Case ColProperty.DateFormat
                    Case SpeadsheetColumnMap.DateFormatEnum.DD_MM_YY
                        ' Parts are taken as day/month/year.
                        Dim DateP As String() = StrDateVal.Split("/"c)
                        RtnDate = DateSerial(CInt(DateP(2)), CInt(DateP(1)), CInt(DateP(0)))
                    Case SpeadsheetColumnMap.DateFormatEnum.MM_DD_YY
                        ' Parts are taken as month/day/year.
                        Dim DateP As String() = StrDateVal.Split("/"c)
                        RtnDate = DateSerial(CInt(DateP(2)), CInt(DateP(0)), CInt(DateP(1)))
                    Case Else
                        ' DD MMM YY and anything else are left to the culture's parser.
                        If Not Date.TryParse(StrDateVal, RtnDate) Then Return False
                End Select
                DateValue = RtnDate
            End If
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads one sheet row through the mapped columns into a new record of SpreadsheetDataType and
    ''' checks each cell against its property's Import rules, logging every failed rule against its
    ''' cell. A row that passes has the record's own ValidateAsync run on it. The record is added to
    ''' DataModelList either way, in sheet order. False, which stops validation, is returned only
    ''' when ValidateAsync reports a check that could not be made (code 1).
    ''' </summary>
    Private Async Function ValidateRowAsync(row As WorksheetRow) As Task(Of Boolean)
        Dim ImportItem As IImportModel = CType(Activator.CreateInstance(SpreadsheetDataType), IImportModel)
        Dim RowOk As Boolean = True
        ' RowNo is one-based: the later stages log against RowNo - 1.
        ImportItem.RowNo = (row.Index + 1).ToString
        Dim Groups As New Dictionary(Of Integer, List(Of String))
        Dim GroupsFilled As New List(Of Integer)

        For Each ColMap In ColProperties.Values
            Dim Prop As PropertyInfo = ColMap.ColPropertyInfo
            Dim Rules As Dictionary(Of String, Object) = ImportRules(Prop, GetType(Import))
            ' A condition column (Status, Individual) decides whether the Mandatory and group rules
            ' apply to this row. A condition written without a group makes the column mandatory
            ' where it holds, as for an organisation's contact name.
            Dim ConditionColumn As String = CStr(RuleValue(Rules, "MandatoryConditionColumn", ""))
            Dim Applies As Boolean = ConditionHolds(row, ColProperties, ConditionColumn, CStr(RuleValue(Rules, "MandatoryConditionValues", "")))
            Dim GroupNo As Integer = CInt(RuleValue(Rules, "MandatoryGroupNo", 0))
            Dim Mandatory As Boolean = CBool(RuleValue(Rules, "Mandatory", False)) OrElse (ConditionColumn <> "" AndAlso GroupNo = 0)
            Dim Empty As Boolean = IsCellEmpty(row, ColMap.ColNo)

            If GroupNo > 0 AndAlso Applies Then
                If Not Groups.ContainsKey(GroupNo) Then Groups.Add(GroupNo, New List(Of String))
                Groups(GroupNo).Add(Prop.Name)
                If Not Empty Then GroupsFilled.Add(GroupNo)
            End If

            If Empty Then
                If Mandatory AndAlso Applies Then
                    LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} must be given")
                    RowOk = False
                End If
                Continue For
            End If

            Dim CellValue As Object = row.Cells(ColMap.ColNo).Value
            Dim Text As String = CStr(CellValue).Trim

            If CBool(RuleValue(Rules, "MustBe", False)) Then
                Dim Allowed As String() = CStr(RuleValue(Rules, "MustBeValues", "")).Split("|"c)
                If Not Allowed.Contains(Text) Then
                    LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} must be one of {String.Join(", ", Allowed)}")
                    RowOk = False
                    Continue For
                End If
            End If
            If CBool(RuleValue(Rules, "Email", False)) AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(Text, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
                LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} is not an email address")
                RowOk = False
                Continue For
            End If
            If CBool(RuleValue(Rules, "TelNo", False)) Then
                ' Spaces, dashes, brackets and a leading + may stand between the digits.
                Dim Digits As String = Text.TrimStart("+"c).Replace(" ", "").Replace("-", "").Replace("(", "").Replace(")", "")
                If Digits.Length < 10 OrElse Not Digits.All(Function(c) Char.IsDigit(c)) Then
                    LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} is not a telephone number")
                    RowOk = False
                    Continue For
                End If
            End If
            If CBool(RuleValue(Rules, "PostCode", False)) AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(Text.ToUpper, "^[A-Z]{1,2}[0-9][A-Z0-9]? ?[0-9][A-Z]{2}$") Then
                LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} is not a post code")
                RowOk = False
                Continue For
            End If
            If CBool(RuleValue(Rules, "Day", False)) Then
                Dim DayNames = Globalization.CultureInfo.InvariantCulture.DateTimeFormat
                If Not DayNames.DayNames.Concat(DayNames.AbbreviatedDayNames).Any(Function(d) String.Equals(d, Text, StringComparison.OrdinalIgnoreCase)) Then
                    LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} is not a day of the week")
                    RowOk = False
                    Continue For
                End If
            End If

            ' The cell becomes the property's value: a date through the column's date format, a
            ' mapped value (Y=True|N=False) through its map, anything else by plain conversion.
            Dim Value As Object
            Try
                If Prop.PropertyType Is GetType(Date) OrElse Prop.PropertyType Is GetType(Date?) Then
                    Dim DateValue As Date? = Nothing
                    If Not TryResolvedDate(row, ColMap, DateValue) Then
                        LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} is not a date")
                        RowOk = False
                        Continue For
                    End If
                    Value = If(DateValue.HasValue, CObj(DateValue.Value), Nothing)
                ElseIf CStr(RuleValue(Rules, "MapValues", "")) <> "" Then
                    Dim Mapped As String = Nothing
                    For Each Pair In CStr(RuleValue(Rules, "MapValues", "")).Split("|"c)
                        Dim Parts As String() = Pair.Split("="c)
                        If Parts(0) = Text Then Mapped = Parts(1)
                    Next
                    If Mapped Is Nothing Then
                        LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} must be one of {String.Join(", ", CStr(RuleValue(Rules, "MapValues", "")).Split("|"c).Select(Function(p) p.Split("="c)(0)))}")
                        RowOk = False
                        Continue For
                    End If
                    Value = CTypeDynamic(Mapped, Prop.PropertyType)
                ElseIf Prop.PropertyType Is GetType(String) Then
                    Value = Text
                Else
                    Value = CTypeDynamic(CellValue, Prop.PropertyType)
                End If
            Catch ex As Exception
                LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} can't be read from {Text}")
                RowOk = False
                Continue For
            End Try

            If CBool(RuleValue(Rules, "Unique", False)) Then
                Dim Earlier = DataModelList.FirstOrDefault(Function(m) Object.Equals(Prop.GetValue(m), Value))
                If Earlier IsNot Nothing Then
                    LogIssue(row.Index, ColMap.ColNo, Prop.Name, $"{Prop.Name} {Text} is already on line {Earlier.RowNo}")
                    RowOk = False
                End If
            End If

            If Value IsNot Nothing Then Prop.SetValue(ImportItem, Value)
        Next

        For Each Group In Groups
            If Not GroupsFilled.Contains(Group.Key) Then
                LogIssue(row.Index, -1, "", $"One of {String.Join(", ", Group.Value)} must be given")
                RowOk = False
            End If
        Next

        Dim CheckFailed As Boolean = False
        If RowOk Then
            ' ValidateAsync's code 1 marks a check that could not be made (a failed server call),
            ' and 0 a row that fails its check.
            Dim ErrorLogger1 = Sub(Code As Integer, ErrorMessage As String)
                                   If Code = 1 Then CheckFailed = True
                                   LogIssue(row.Index, -1, "", ErrorMessage)
                               End Sub
            RowOk = Await ImportItem.ValidateAsync(ErrorLogger1)
        End If

        ImportItem.Validated = RowOk
        DataModelList.Add(ImportItem)
        Return Not CheckFailed
    End Function

    ''' <summary>
    ''' Checks the template, maps each non-internal property of SpreadsheetDataType to its heading in row
    ''' 3, then reads and validates every data row. It returns False when the sheet can't be
    ''' imported at all (wrong template, missing column) or a check could not be made; row issues
    ''' leave it True with ValidationPassed False.
    ''' </summary>
    Public Async Function ValidateExcelAsync() As Task(Of Boolean) Implements ISpreadsheetImportViewModel.ValidateExcelAsync
        ' Each run starts from a clean issue list and an empty model list, so results from a
        ' previous run never carry over.
        DataModelList.Clear()
        ClearIssues()
        ValidationPassed = False
        Processing = True
        Dim Sh As Worksheet = Nothing
        Try
            Sh = Me.Workbook.Worksheets(0)
            If Sh.Rows.Count <= 4 Then
                LogIssue(-1, 0, "", $"Not enough lines to be a {SpreadsheetName} Spreadsheet")
                Processing = False
                Return False
            End If
            ' A blank name or version cell throws on ToString, and the Catch below reports that
            ' as "Can't Read Spreadsheet".
            If Sh.Rows(0).Cells(0).Value.ToString <> SpreadsheetName Then
                LogIssue(-1, 0, "", "This spreadsheet does not contain the expected information or the headings do not match our standard template")
                Processing = False
                Return False
            End If
            ' The version must match exactly. Any other text, newer or older, is rejected.
            If Sh.Rows(0).Cells(2).Value.ToString <> "V1.1" Then
                LogIssue(-1, 0, "", "This template has been replace with a newer version. Please export the latest version and transfer your data to that")
                Processing = False
                Return False
            End If
        Catch ex As Exception
            LogIssue(-1, 0, "", $"Can't Read Spreadsheet {ex.Message}")
            Processing = False
            Return False
        End Try

        ColProperties = New Dictionary(Of String, SpeadsheetColumnMap)
        Dim ColsOk As Boolean = True
        Try
            For Each Prop In SpreadsheetDataType.GetProperties
                ' Every property is a column, except those whose Import attribute says InternalColumn.
                Dim Rules As Dictionary(Of String, Object) = ImportRules(Prop, GetType(Import))
                If CBool(RuleValue(Rules, "InternalColumn", False)) Then Continue For

                Dim ColMap As New SpeadsheetColumnMap With {.ColNo = -1, .ColPropertyInfo = Prop, .DateFormat = SpeadsheetColumnMap.DateFormatEnum.None}
                ' Headings in row 3 are matched exactly and case-sensitively against the property
                ' name, and the first match wins.
                For Each HeaderCol In Sh.Rows(3).Cells
                    If HeaderCol.Value IsNot Nothing AndAlso Prop.Name = CStr(HeaderCol.Value) Then
                        ColMap.ColNo = HeaderCol.ColumnIndex
                        Exit For
                    End If
                Next
                If ColMap.ColNo = -1 Then
                    LogIssue(3, -1, Prop.Name, $"Can't find column {Prop.Name}")
                    ColsOk = False
                    Continue For
                End If

                ' A date column's format is guessed from its first filled cell in the first
                ' hundred rows: a first part above 12 means DD/MM/YY, a second part above 12
                ' MM/DD/YY, and otherwise DD MMM YY.
                If Prop.PropertyType Is GetType(Date) OrElse Prop.PropertyType Is GetType(Date?) Then
                    Dim DateFormat As SpeadsheetColumnMap.DateFormatEnum = SpeadsheetColumnMap.DateFormatEnum.DD_MMM_YY
                    For Each RowVal In Sh.Rows
                        Try
                            If RowVal.Index > 4 AndAlso RowVal.Index < 100 AndAlso Not IsEmptyRow(RowVal) AndAlso Not IsCellEmpty(RowVal, ColMap.ColNo) Then
                                Dim strDate As String = CStr(RowVal.Cells(ColMap.ColNo).Value)
                                If strDate.IndexOf("/") > 0 Then
                                    Dim SplitStr As String() = strDate.Split("/"c)
                                    If CInt(SplitStr(0)) > 12 Then
                                        DateFormat = SpeadsheetColumnMap.DateFormatEnum.DD_MM_YY
                                    ElseIf CInt(SplitStr(1)) > 12 Then
                                        DateFormat = SpeadsheetColumnMap.DateFormatEnum.MM_DD_YY
                                    End If
                                End If
                                Exit For
                            End If
                        Catch ex As Exception
                            ' A row that cannot be read while guessing the format is logged, and
                            ' sampling goes on with the next row.
                            LogIssue(RowVal.Index, ColMap.ColNo, Prop.Name, $"Can't Read Row {RowVal.Index} {ex.Message}")
                        End Try
                    Next
                    ColMap.DateFormat = DateFormat
                End If
                ColProperties.Add(Prop.Name, ColMap)
            Next
        Catch ex As Exception
            LogIssue(3, -1, "", $"Can't Read Columns {ex.Message}")
            Processing = False
            Return False
        End Try

        ' Every missing heading is logged before the import gives up, so the user sees them all
        ' at once.
        If Not ColsOk Then
            Processing = False
            Return False
        End If

        For Each ExcelRow In Sh.Rows
            Try
                ' Rows 0 to 4 are template header. Rows whose cells are all Nothing are skipped.
                If ExcelRow.Index > 4 AndAlso Not IsEmptyRow(ExcelRow) Then
                    If Not Await ValidateRowAsync(ExcelRow) Then
                        Processing = False
                        Return False
                    End If
                End If
            Catch ex As Exception
                LogIssue(ExcelRow.Index, 0, "", $"Can't Read Row {ExcelRow.Index} {ex.Message}")
            End Try
        Next

        If IssuesFound = 0 Then ValidationPassed = True
        Processing = False
        Return True
    End Function

    ''' <summary>
    ''' Cross-references every record with the data already held, through the record's own
    ''' CrossRefAsync. A record that fails ends the run with False.
    ''' </summary>
    Public Async Function CrossRefExcelAsync() As Task(Of Boolean) Implements ISpreadsheetImportViewModel.CrossRefExcelAsync
        ClearIssues()
        CrossRefPassed = False
        Processing = True
        ' Each cross-reference run starts with an empty link table. That single table is shared by
        ' every record, so links found for earlier records are visible to later ones.
        Parent.LinkModels = New Dictionary(Of String, List(Of IImportLinkedList))

        Dim count As Integer = 0
        For Each Item In DataModelList
            count += 1
            Try
                Dim ImportedItem As IImportModel = Item
                Dim ErrorLogger1 = Sub(ErrorMessage As String)
                                       LogIssue(CInt(ImportedItem.RowNo) - 1, 0, "", ErrorMessage)
                                   End Sub
                If Not Await ImportedItem.CrossRefAsync(Parent, ErrorLogger1) Then
                    Processing = False
                    Return False
                End If
            Catch ex As Exception
                LogIssue(count + 4, 0, "", $"Can't Read Row {Item.RowNo} {ex.Message}")
            End Try
        Next

        If IssuesFound = 0 Then CrossRefPassed = True
        Processing = False
        Me.RaisePropertyChanged("DataModelList")
        Return True
    End Function

    ''' <summary>
    ''' Commits the records that the rows share through a new, empty record of SpreadsheetDataType,
    ''' then every record through its own CommitAsync. A record that fails ends the run with False.
    ''' </summary>
    Public Async Function CommitExcelAsync() As Task(Of Boolean) Implements ISpreadsheetImportViewModel.CommitExcelAsync
        ClearIssues()
        CommitPassed = False
        Processing = True
        Try
            Dim ImportObj As IImportModel = CType(Activator.CreateInstance(SpreadsheetDataType), IImportModel)
            ' The progress of the dependency sections is not shown by this sheet.
            Dim ProgressLogger1 = Sub(RecordCount As Integer, Stage As Integer, StageDsc As String)
                                  End Sub
            Dim ErrorLogger1 = Sub(ErrorMessage As String)
                                   LogIssue(0, 0, "", ErrorMessage)
                               End Sub
            If Not Await ImportObj.CommitDependencyRecordsAsync(Parent, ProgressLogger1, ErrorLogger1) Then
                Processing = False
                Return False
            End If
        Catch ex As Exception
            ' A failure here is logged but does not stop the record commits. IssuesFound is then
            ' non-zero, so CommitPassed stays False.
            LogIssue(0, 0, "", $"Can't process dependency records {ex.Message}")
        End Try

        Dim count As Integer = 0
        For Each Item In DataModelList
            count += 1
            Try
                Dim ImportedItem As IImportModel = Item
                Dim ErrorLogger1 = Sub(ErrorMessage As String)
                                       LogIssue(CInt(ImportedItem.RowNo) - 1, 0, "", ErrorMessage)
                                   End Sub
                If Not Await ImportedItem.CommitAsync(Parent, ErrorLogger1) Then
                    Processing = False
                    Return False
                End If
            Catch ex As Exception
                LogIssue(count + 4, 0, "", $"Can't Read Row {Item.RowNo} {ex.Message}")
            End Try
        Next

        If IssuesFound = 0 Then CommitPassed = True
        Processing = False
        Me.RaisePropertyChanged("DataModelList")
        Return True
    End Function

    ''' <summary>
    ''' Opens Filename and reads its rows through ValidateExcelAsync; the records read come back,
    ''' each with this sheet as its ParentViewModel. When no record comes back (the file can't be
    ''' opened or isn't the template, or holds no rows), the first issue is shown here, as no record
    ''' carries the sheet on to CheckForImportCompletedAsync.
    ''' </summary>
    Public Async Function ImportSpreadsheetAsync(Filename As String, ImportName As String, ImportTable As String) As Task(Of List(Of IImportModel)) Implements ISpreadsheetImportViewModel.ImportSpreadsheetAsync
        SpreadsheetFileName = Filename
        Workbook = Nothing
        Dim Ret = Open(False)
        If Not Ret.Success Then
            ClearIssues()
            LogIssue(-1, 0, "", $"{ImportName}: {Ret.ErrorContext.Message}")
        ElseIf Await ValidateExcelAsync() AndAlso DataModelList.Count > 0 Then
            For Each Item As ImportModelBase In DataModelList
                Item.ParentViewModel = Me
            Next
            Return DataModelList
        End If
        Await CheckForImportCompletedAsync()
        Return New List(Of IImportModel)
    End Function

    ''' <summary>
    ''' Shows the first issue logged while the rows were read, if there was one.
    ''' </summary>
    Public Function CheckForImportCompletedAsync() As Task Implements ISpreadsheetImportViewModel.CheckForImportCompletedAsync
        If IssuesFound > 0 Then BaseViewModel.DisplayErrorMessage(SpreadsheetName, GetFirstErrorMessage, True)
        Return Task.CompletedTask
    End Function

#End Region

End Class
