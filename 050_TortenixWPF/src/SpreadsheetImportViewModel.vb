' Runs a three-stage import of the workbook's first worksheet into typed import records, choosing
' the record type from SpreadsheetName in every stage. ValidateExcel checks the header cells, maps
' each record property to a heading in row index 3, and reads each non-empty row from index 5
' through ValidateRow into DataModelList in sheet order. CrossRefExcel and CommitExcel then walk
' that same list, passing each record to its own CrossRef or Commit along with Parent and a
' logger. Each stage first clears the issue list and sets ImportStage and Processing, then reports
' progress through ProgressStage and MaxStages. A stage sets its passed flag only when it ends
' with IssuesFound at zero. Issues enter only through LogIssue, and choosing one through
' CurrentValidationProgressMsg moves the spreadsheet or grid to its line.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading.Tasks
Imports Infragistics.Controls.Grids
Imports Infragistics.Documents.Excel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Partial Public Class SpreadsheetImportViewModel
    Inherits SpreadsheetViewModel
    Implements ISpreadsheetImportViewModel
    ''' <summary>
    ''' Maps each imported property name to its column and date format. ValidateExcel replaces it on
    ''' every run before any row is read, and ValidateRow reads it, so rows can only be validated
    ''' after the column mapping step has succeeded.
    ''' </summary>
    Dim ColProperties As Dictionary(Of String, SpeadsheetColumnMap)
    Private m_CommitStageDsc As String
    ''' <summary>
    ''' Title of the commit section in progress. CommitExcel sets it to SpreadsheetName, and the
    ''' progress callback in CommitDependencyRecords replaces it with each section's own
    ''' description. Like every setter here, it raises a change only when ChangePropertyValue
    ''' reports that the value differs.
    ''' </summary>
    Public Property CommitStageDsc As String
        Get
            Return m_CommitStageDsc
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_CommitStageDsc, value) Then
                RaisePropertyChanged("CommitStageDsc")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Issue chosen from the issue list; setting it moves the view to the issue's place. Setting it
    ''' to Nothing, as each stage does at its start, changes nothing on screen.
    ''' </summary>
    Private m_CurrentValidationProgressMsg As ValidationProgressMsg
    Public Property CurrentValidationProgressMsg As ValidationProgressMsg
        Get
            Return m_CurrentValidationProgressMsg
        End Get
        Set(ByVal value As ValidationProgressMsg)
            If ChangePropertyValue(m_CurrentValidationProgressMsg, value) Then
                RaisePropertyChanged("CurrentValidationProgressMsg")
                If value IsNot Nothing Then
                    ' During validation the spreadsheet is moved. LineNo -1 (a whole-sheet issue
                    ' from ValidateExcel) selects rows 0 to 5 across every column. ColNo -1 (a
                    ' row-wide issue, such as a mandatory group or a Validate message) selects the
                    ' whole row. Anything else selects the single cell. Heading is set only when
                    ' the spreadsheet control exists.
                    Select Case ImportStage
                        Case ImportStageEnum.Validation
                            If XamSpreadsheet IsNot Nothing Then
                                XamSpreadsheet.ActiveSelection.ClearCellRanges()
                                ' The selected ranges end at column Columns.Count - 1, so nothing
                                ' is selected or scrolled when the first worksheet has no columns.
                                If Workbook.Worksheets(0).Columns.Count > 0 Then
                                    If value.LineNo = -1 Then
                                        ActiveCell = New SpreadsheetCell(0, 1)
                                        XamSpreadsheet.ActiveSelection.AddCellRange(New SpreadsheetCellRange(0, 0, 5, Workbook.Worksheets(0).Columns.Count - 1), True)
                                    ElseIf value.ColNo = -1 Then
                                        ActiveCell = New SpreadsheetCell(value.LineNo, 0)
                                        XamSpreadsheet.ActiveSelection.AddCellRange(New SpreadsheetCellRange(value.LineNo, 0, value.LineNo, Workbook.Worksheets(0).Columns.Count - 1), True)
                                    Else
                                        ActiveCell = New SpreadsheetCell(value.LineNo, value.ColNo)
                                        XamSpreadsheet.ActiveSelection.AddCellRange(New SpreadsheetCellRange(value.LineNo, value.ColNo, value.LineNo, value.ColNo), True)
                                    End If

                                    ' Scrolling after the selection brings the chosen ActiveCell
                                    ' into view even when the issue lies outside the visible part
                                    ' of the sheet.
                                    XamSpreadsheet.ActivePane.ScrollCellIntoView(ActiveCell)
                                End If
                                Heading = value.Message
                            End If
                        ' In the later stages, Heading shows the message whether or not the grid
                        ' exists, and the grid's own heading follows it.
                        Case ImportStageEnum.CrossRef, ImportStageEnum.Commit
                            Heading = value.Message

                            If ucDataGrid IsNot Nothing Then
                                ucDataGrid.Heading = value.Message
                                ucDataGrid.SetRowActive(value.LineNo - 5)

                            End If
                    End Select
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' True only after ValidateExcel finishes with no issue logged. Reset and the start of
    ''' ValidateExcel set it back to False, and an early return from ValidateExcel leaves it False.
    ''' </summary>
    Public Property ValidationPassed As Boolean Implements ISpreadsheetImportViewModel.ValidationPassed
        Get
            Return m_ValidationPassed
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ValidationPassed, value) Then
                RaisePropertyChanged("ValidationPassed")
            End If
        End Set
    End Property
    Private m_ValidationPassed As Boolean
    ''' <summary>
    ''' Set only when CrossRefExcel ends with no issue logged; cleared by Reset and at the start of
    ''' each CrossRefExcel run.
    ''' </summary>
    Public Property CrossRefPassed As Boolean Implements ISpreadsheetImportViewModel.CrossRefPassed
        Get
            Return m_CrossRefPassed
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_CrossRefPassed, value) Then
                RaisePropertyChanged("CrossRefPassed")
            End If
        End Set
    End Property
    Private m_CrossRefPassed As Boolean

    ''' <summary>
    ''' Set only when CommitExcel ends with no issue logged, issues from the dependency records
    ''' included; cleared by Reset and at the start of each CommitExcel run.
    ''' </summary>
    Public Property CommitPassed As Boolean Implements ISpreadsheetImportViewModel.CommitPassed
        Get
            Return m_CommitPassed
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_CommitPassed, value) Then
                RaisePropertyChanged("CommitPassed")
            End If
        End Set
    End Property
    Private m_CommitPassed As Boolean

    ''' <summary>
    ''' Owning import view model, which must be set before any stage runs. The Processing setter
    ''' raises NextVisible on it, CrossRefExcel replaces its LinkModels, and CrossRef, Commit and
    ''' CommitDependencyRecords all receive it.
    ''' </summary>
    Public Property Parent As DataImportViewModel Implements ISpreadsheetImportViewModel.Parent

    ''' <summary>
    ''' Denominator of the progress text. It starts at 1000, becomes the worksheet's row count
    ''' during validation and the record count during cross reference and commit, and takes each
    ''' section's count while dependency records commit.
    ''' </summary>
    Public Property MaxStages As Integer
        Get
            Return m_MaxStages
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_MaxStages, value) Then
                RaisePropertyChanged("MaxStages")
            End If
        End Set
    End Property
    Private m_MaxStages As Integer

    ''' <summary>
    ''' Changing the count also raises IssuesFound_Formatted, since the button text shows the count
    ''' once processing stops.
    ''' </summary>
    Public Property IssuesFound As Integer Implements ISpreadsheetImportViewModel.IssuesFound
        Get
            Return m_IssuesFound
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_IssuesFound, value) Then
                RaisePropertyChanged("IssuesFound")
                RaisePropertyChanged("IssuesFound_Formatted")

            End If
        End Set
    End Property
    Private m_IssuesFound As Integer
    'Updates the button with the progress info
    Public ReadOnly Property IssuesFound_Formatted As String
        Get
            ' While a stage runs, the text shows progress: ProgressStage 250 with MaxStages 1000
            ' gives "Validating 250 of 1000". The commit stage falls to Case Else.
            If Processing Then
                Select Case ImportStage
                    Case ImportStageEnum.Validation
                        Return $"Validating {ProgressStage} of {MaxStages}"
                    Case ImportStageEnum.CrossRef
                        Return $"Cross Ref {ProgressStage} of {MaxStages}"
                    Case Else
                        Return $"Commiting {ProgressStage} of {MaxStages}"
                End Select

            Else
                ' When no stage is running, zero issues gives an empty text and 3 issues give "3
                ' Issues Found. Click to View".
                If IssuesFound = 0 Then
                    Return ""
                End If
                If Processing Then
                    Return $"{IssuesFound} Issues Found"
                Else
                    Return $"{IssuesFound} Issues Found. Click to View"
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Backed by m_Validating for all three stages. A change also refreshes the button text and
    ''' raises NextVisible on Parent, so Parent must be set before the first change.
    ''' </summary>
    Public Property Processing As Boolean Implements ISpreadsheetImportViewModel.Processing
        Get
            Return m_Validating
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_Validating, value) Then
                RaisePropertyChanged("Processing")
                RaisePropertyChanged("IssuesFound_Formatted")
                Parent.RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Private m_Validating As Boolean

    Public Property ProgressStage As Integer
        Get
            Return m_ProgressStage
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_ProgressStage, value) Then
                RaisePropertyChanged("ProgressStage")
                ' The text is refreshed only on multiples of 10, so at 20 but not at 21. The final
                ' ProgressStage = MaxStages need not be such a multiple, but the Processing =
                ' False that follows it raises the text anyway.
                If ProgressStage Mod 10 = 0 Then
                    RaisePropertyChanged("IssuesFound_Formatted")
                End If
            End If
        End Set
    End Property
    Private m_ProgressStage As Integer

    ''' <summary>
    ''' Issues of the current stage, in the order they were logged. A List raises no change of its
    ''' own, so every Clear and Add here is followed by a manual RaisePropertyChanged for this
    ''' property.
    ''' </summary>
    Private m_ValidationProgressMessages As New List(Of ValidationProgressMsg)
    Public Property ValidationProgressMessages As List(Of ValidationProgressMsg)
        Get
            Return m_ValidationProgressMessages
        End Get
        Set(ByVal value As List(Of ValidationProgressMsg))
            If ChangePropertyValue(m_ValidationProgressMessages, value) Then
                RaisePropertyChanged("ValidationProgressMessages")
            End If
        End Set
    End Property
    Public ReadOnly Property LineNoCol_Label As String
        Get
            Return "Line No"
        End Get
    End Property
    Public ReadOnly Property MessageCol_Label As String
        Get
            Return "Error"
        End Get
    End Property

    'Buttons
    Public ReadOnly Property MenuBarButtonCommand
        Get
            ' The command is built once, through the factory resolved from Bootstrapper, and
            ' cached, so every read returns the same instance.
            If m_MenuBarButtonCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory

                CommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))

                m_MenuBarButtonCommand = CommandFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return m_MenuBarButtonCommand
        End Get
    End Property
    Private m_MenuBarButtonCommand As Object
    Private Function MenuBarButtonCommandCanExecute() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Only "ViewDetails" does anything: it makes this view model Parent's current one. Any other
    ''' parameter is ignored, and CanExecute always allows the call.
    ''' </summary>
    Private Sub MenuBarButtonCommandExecute(ByVal Param As String)
        Select Case Param
            Case "ViewDetails"
                Parent.CurrentSpreadsheetImportViewModel = Me
        End Select
    End Sub


    Public Property ShowJoinTriangle As Boolean Implements ISpreadsheetImportViewModel.ShowJoinTriangle
        Get
            Return m_ShowJoinTriangle
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ShowJoinTriangle, value) Then
                RaisePropertyChanged("ShowJoinTriangle")
            End If
        End Set
    End Property
    Private m_ShowJoinTriangle As Boolean

    ''' <summary>
    ''' The stage being run. Each stage sets it first, and CurrentValidationProgressMsg and
    ''' IssuesFound_Formatted read it to choose how to show an issue or the progress.
    ''' </summary>
    Private Enum ImportStageEnum
        Validation
        CrossRef
        Commit
    End Enum

    Private Property ImportStage As ImportStageEnum
    ''' <summary>
    ''' Grid showing DataModelList; in the later stages, choosing an issue selects a row in it and
    ''' sets its heading.
    ''' </summary>
    Public Property ucDataGrid As ucDataGrid
        Get
            Return m_ucDataGrid
        End Get
        Set(ByVal value As ucDataGrid)
            If ChangePropertyValue(m_ucDataGrid, value) Then
                RaisePropertyChanged("ucDataGrid")
            End If
        End Set
    End Property
    Private m_ucDataGrid As ucDataGrid

    ''' <summary>
    ''' Records built by ValidateRow, one per non-empty data row in sheet order, whether they passed
    ''' or not. The stages clear and refill the instance made in the constructor, which is also the
    ''' grid's DataSource.
    ''' </summary>
    Public Property DataModelList As List(Of Tortenix.ViewModels.IImportModel)
        Get
            Return m_DataModelList
        End Get
        Set(ByVal value As List(Of Tortenix.ViewModels.IImportModel))
            If ChangePropertyValue(m_DataModelList, value) Then
                RaisePropertyChanged("DataModelList")
            End If

        End Set
    End Property
    Private m_DataModelList As List(Of Tortenix.ViewModels.IImportModel)

    ''' <summary>
    ''' Starts with MaxStages 1000, ProgressStage 0 and all flags False, then binds a new grid to
    ''' the empty record list. No setter called here touches Parent, so Parent may be set
    ''' afterwards.
    ''' </summary>
    Public Sub New()

        MaxStages = 1000
        ProgressStage = 0
        ValidationPassed = False
        CrossRefPassed = False
        CommitPassed = False
        IssuesFound = 0
        DataModelList = New List(Of Tortenix.ViewModels.IImportModel)
        ' The local variable shadows the property of the same name, so the assignment below needs
        ' Me to reach the property.
        Dim ucDataGrid As New ucDataGrid
        ucDataGrid.DataSource = DataModelList
        Me.ucDataGrid = ucDataGrid
    End Sub

    ''' <summary>
    ''' Clears issues, counters and passed flags between imports, but leaves DataModelList,
    ''' ImportStage and Processing as they were. Setting CurrentValidationProgressMsg to Nothing
    ''' first moves nothing on screen, because the setter only navigates for a non-Nothing value.
    ''' </summary>
    Public Sub Reset() Implements ISpreadsheetImportViewModel.Reset

        CurrentValidationProgressMsg = Nothing
        ValidationProgressMessages.Clear()
        RaisePropertyChanged("ValidationProgressMessages")
        ValidationPassed = False
        CrossRefPassed = False
        CommitPassed = False
        IssuesFound = 0
        ProgressStage = 0
    End Sub
    ''' <summary>
    ''' LineNo is a sheet row index (-1 for the whole sheet) and ColNo a column index (-1 for the
    ''' whole row). Each call adds one entry, even for a repeated message, and causes one
    ''' IssuesFound change, which also refreshes the button text.
    ''' </summary>
    Public Sub LogIssue(ByVal LineNo As Integer, ByVal ColNo As Integer, ByVal Message As String) Implements ISpreadsheetImportViewModel.LogIssue
        ValidationProgressMessages.Add(New ValidationProgressMsg With {.LineNo = LineNo, .ColNo = ColNo, .Message = Message})
        RaisePropertyChanged("ValidationProgressMessages")
        IssuesFound += 1

    End Sub
    ''' <summary>
    ''' Walks the cells by position, one per entry in the worksheet's Columns collection. Any cell
    ''' whose Value is not Nothing, even an empty string, makes the row non-empty, and a sheet with
    ''' no columns makes every row empty.
    ''' </summary>
    Private Function IsEmptyRow(ByVal row As WorksheetRow) As Boolean

        Dim i As Integer = 0
        For Each col In row.Worksheet.Columns
            If row.Cells(i).Value IsNot Nothing Then
                Return False
            End If
            i += 1
        Next
        Return True
    End Function
    ''' <summary>
    ''' A cell counts as empty when it has no value or its text is "". A cell of spaces, or a number
    ''' such as 0, is not empty.
    ''' </summary>
    Private Function IsCellEmpty(ByVal row As WorksheetRow, ByVal ColNo As Integer) As Boolean


        If row.Cells(ColNo).Value Is Nothing OrElse CStr(row.Cells(ColNo).Value) = "" Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same test on a value already read; on Object, the comparison with "" is late bound.
    ''' </summary>
    Private Function IsCellEmpty(ByVal Value As Object) As Boolean

        If Value Is Nothing OrElse Value = "" Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns True with DateValue Nothing for an empty cell, and False for any value it cannot
    ''' read, including any exception thrown while splitting the text or building the date. A
    ''' numeric value is taken as a serial day count, so 45000 gives DateSerial(1900, 1, 44999).
    ''' </summary>
    Private Function TryResolvedDate(ByVal row As WorksheetRow, ByVal ColProperty As SpeadsheetColumnMap, ByRef DateValue As Date?) As Boolean
        Try
            If row.Cells(ColProperty.ColNo).Value Is Nothing OrElse CStr(row.Cells(ColProperty.ColNo).Value) = "" Then
                DateValue = Nothing

                Return True
            End If
            Dim StrDateVal As String = row.Cells(ColProperty.ColNo).Value
            ' IsNumeric runs first, so slash-separated text goes on to the format cases below.
            If IsNumeric(StrDateVal) Then
                DateValue = DateSerial(1900, 1, CInt(StrDateVal) - 1)
            Else

                Dim RtnDate As New Date
                Select Case ColProperty.DateFormat
                    Case SpeadsheetColumnMap.DateFormatEnum.DD_MMM_YY
                        'This is recognised correctly
                        If Not Date.TryParse(row.Cells(ColProperty.ColNo).Value, RtnDate) Then Return False
                    ' The parts are read as day, month and year, so "25/12/2020" becomes
                    ' DateSerial(2020, 12, 25). The built Date is turned back into text and parsed
                    ' again by Date.TryParse. A value with fewer than three parts throws, and the
                    ' Catch returns False.
                    Case SpeadsheetColumnMap.DateFormatEnum.DD_MM_YY
                        Dim DateP As String() = CStr(row.Cells(ColProperty.ColNo).Value).Split("/")
                        If Not Date.TryParse(DateSerial(DateP(2), DateP(1), DateP(0)), RtnDate) Then Return False
                    ' The parts are read as month, day and year, so "12/25/2020" becomes
                    ' DateSerial(2020, 12, 25).
                    Case SpeadsheetColumnMap.DateFormatEnum.MM_DD_YY
                        Dim DateP As String() = CStr(row.Cells(ColProperty.ColNo).Value).Split("/")
                        If Not Date.TryParse(DateSerial(DateP(2), DateP(0), DateP(1)), RtnDate) Then Return False
                    Case Else
                        'This is iffy
                        If Not Date.TryParse(row.Cells(ColProperty.ColNo).Value, RtnDate) Then Return False
                End Select
                DateValue = RtnDate
            End If
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Reads one sheet row through the mapped columns into a new record of the sheet's type and
    ''' checks each cell against its property's Import rules, logging every failed rule against its
    ''' cell. Only the named arguments written on a property count, as in ValidateExcel, so Unique
    ''' is checked only where it is written. A row that passes has the record's own Validate run on
    ''' it. The record is added to DataModelList either way, in sheet order. False, which stops
    ''' validation, is returned only when Validate reports a failed check (code 1).
    ''' </summary>
    Private Async Function ValidateRow(Of T As {IImportModel, New})(ByVal row As WorksheetRow) As Task(Of Boolean)
        ' A property is set on this fresh record only when its cell passes every rule; any
        ' property that is skipped keeps the default that New T gives it.
        Dim ImportItem As New T
        Dim RowOk As Boolean = True
        ' RowNo is one-based: the later stages log against RowNo - 1.
        ImportItem.RowNo = (row.Index + 1).ToString
        ' Groups maps each mandatory group number to the names of its members that apply to this
        ' row, and GroupsFilled holds every group with a filled member. After the columns are
        ' read, a group with no filled member gives one row-wide issue. For example, with Tel and
        ' Email both in group 1 and both empty, the issue is "One of Tel, Email must be given".
        Dim Groups As New Dictionary(Of Integer, List(Of String))
        Dim GroupsFilled As New List(Of Integer)

        For Each ColMap In ColProperties.Values
            Dim Prop As PropertyInfo = ColMap.ColPropertyInfo
            Dim Rules As Dictionary(Of String, Object) = ImportRules(Prop, GetType(Import))
            ' A condition column (Status, say) decides whether the Mandatory and group rules apply
            ' to this row; the values are pipe separated, and a leading ! means "any but these".
            Dim Applies As Boolean = ConditionHolds(row, ColProperties, CStr(RuleValue(Rules, "MandatoryConditionColumn", "")), CStr(RuleValue(Rules, "MandatoryConditionValues", "")))
            ' A GroupNo of 0, the default, keeps the column out of every group.
            Dim GroupNo As Integer = CInt(RuleValue(Rules, "MandatoryGroupNo", 0))
            Dim Empty As Boolean = IsCellEmpty(row, ColMap.ColNo)

            If GroupNo > 0 AndAlso Applies Then
                If Not Groups.ContainsKey(GroupNo) Then Groups.Add(GroupNo, New List(Of String))
                Groups(GroupNo).Add(Prop.Name)
                If Not Empty Then GroupsFilled.Add(GroupNo)
            End If

            ' An empty cell is only checked for Mandatory and then skipped. No later rule runs on
            ' it, Unique included, and the property keeps its default.
            If Empty Then
                If CBool(RuleValue(Rules, "Mandatory", False)) AndAlso Applies Then
                    LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} must be given")
                    RowOk = False
                End If
                Continue For
            End If

            Dim CellValue As Object = row.Cells(ColMap.ColNo).Value
            ' The trimmed text feeds every rule and every string property, while the plain
            ' conversion below uses the raw cell value.
            Dim Text As String = CStr(CellValue).Trim

            ' The match is exact and case sensitive against the pipe-separated list, so with
            ' "Yes|No" the text "yes" fails. Each failed rule skips the rest of the column, so at
            ' most one rule issue is logged per cell.
            If CBool(RuleValue(Rules, "MustBe", False)) Then
                Dim Allowed As String() = CStr(RuleValue(Rules, "MustBeValues", "")).Split("|"c)
                If Not Allowed.Contains(Text) Then
                    LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} must be one of {String.Join(", ", Allowed)}")
                    RowOk = False
                    Continue For
                End If
            End If
            If CBool(RuleValue(Rules, "Email", False)) AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(Text, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
                LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} is not an email address")
                RowOk = False
                Continue For
            End If
            If CBool(RuleValue(Rules, "TelNo", False)) Then
                ' Spaces, dashes, brackets and a leading + may stand between the digits.
                Dim Digits As String = Text.TrimStart("+"c).Replace(" ", "").Replace("-", "").Replace("(", "").Replace(")", "")
                ' After stripping, at least ten characters are needed, all of them digits. "01234
                ' 567 890" becomes "01234567890" and passes, while "123-456" fails.
                If Digits.Length < 10 OrElse Not Digits.All(Function(c) Char.IsDigit(c)) Then
                    LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} is not a telephone number")
                    RowOk = False
                    Continue For
                End If
            End If
            ' The text is compared in upper case, and the space is optional: "sw1a 1aa" and
            ' "SW1A1AA" pass, while "12345" fails.
            If CBool(RuleValue(Rules, "PostCode", False)) AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(Text.ToUpper, "^[A-Z]{1,2}[0-9][A-Z0-9]? ?[0-9][A-Z]{2}$") Then
                LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} is not a post code")
                RowOk = False
                Continue For
            End If
            ' Accepts full or abbreviated invariant-culture day names in any case: "mon" and
            ' "Monday" pass, while "Mo" fails.
            If CBool(RuleValue(Rules, "Day", False)) Then
                Dim DayNames = Globalization.CultureInfo.InvariantCulture.DateTimeFormat
                If Not DayNames.DayNames.Concat(DayNames.AbbreviatedDayNames).Any(Function(d) String.Equals(d, Text, StringComparison.OrdinalIgnoreCase)) Then
                    LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} is not a day of the week")
                    RowOk = False
                    Continue For
                End If
            End If

            ' The cell becomes the property's value: a date through the column's date format, a
            ' mapped value (Y=True|N=False) through its map, anything else by plain conversion.
            Dim Value As Object
            Try
                ' Dates are read with the format ValidateExcel chose for this column.
                If Prop.PropertyType Is GetType(Date) OrElse Prop.PropertyType Is GetType(Date?) Then
                    Dim DateValue As Date? = Nothing
                    If Not TryResolvedDate(row, ColMap, DateValue) Then
                        LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} is not a date")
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
                        LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} must be one of {String.Join(", ", CStr(RuleValue(Rules, "MapValues", "")).Split("|"c).Select(Function(p) p.Split("="c)(0)))}")
                        RowOk = False
                        Continue For
                    End If
                    Value = CTypeDynamic(Mapped, Prop.PropertyType)
                ElseIf Prop.PropertyType Is GetType(String) Then
                    Value = Text
                Else
                    ' A conversion that fails, such as "abc" for an Integer property, throws into
                    ' the Catch below and is logged as unreadable.
                    Value = CTypeDynamic(CellValue, Prop.PropertyType)
                End If
            Catch ex As Exception
                LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} can't be read from {Text}")
                RowOk = False
                Continue For
            End Try

            If CBool(RuleValue(Rules, "Unique", False)) Then
                Dim Earlier = DataModelList.FirstOrDefault(Function(m) TypeOf m Is T AndAlso Object.Equals(Prop.GetValue(m), Value))
                If Earlier IsNot Nothing Then
                    LogIssue(row.Index, ColMap.ColNo, $"{Prop.Name} {Text} is already on line {Earlier.RowNo}")
                    RowOk = False
                End If
            End If

            ' A Nothing value leaves the property's default in place.
            If Value IsNot Nothing Then Prop.SetValue(ImportItem, Value)
        Next

        For Each Group In Groups
            If Not GroupsFilled.Contains(Group.Key) Then
                LogIssue(row.Index, -1, $"One of {String.Join(", ", Group.Value)} must be given")
                RowOk = False
            End If
        Next

        ' Set only through the logger below, and it alone decides the return value; a False RowOk
        ' never stops validation by itself.
        Dim CheckFailed As Boolean = False
        ' The record's own Validate runs only when every column rule and every group passed. Its
        ' messages are logged row-wide (ColNo -1), and its result replaces RowOk.
        If RowOk Then
            ' Validate's code 1 marks a check that could not be made (a failed server call), and
            ' 0 a row that fails its check.
            Dim ErrorLogger1 = Sub(Code As Integer, ErrorMessage As String)
                                   If Code = 1 Then CheckFailed = True
                                   LogIssue(row.Index, -1, ErrorMessage)
                               End Sub
            RowOk = Await ImportItem.Validate(ErrorLogger1)
        End If

        ' The record is added even when it failed, so the grid shows it and later Unique checks
        ' compare against it.
        ImportItem.Validated = RowOk
        DataModelList.Add(ImportItem)
        Return Not CheckFailed
    End Function
    ''' <summary>
    ''' Returns False only when it stops early: a bad header, an unknown sheet name, a missing
    ''' column or a failed check in ValidateRow. Otherwise it returns True even with issues logged,
    ''' and whether the sheet passed is held in ValidationPassed.
    ''' </summary>
    Public Async Function ValidateExcel() As Task(Of Boolean) Implements ISpreadsheetImportViewModel.ValidateExcel
        ImportStage = ImportStageEnum.Validation
        ' The record list is cleared here and again before the rows are read, so no record from an
        ' earlier run survives.
        DataModelList.Clear()
        CurrentValidationProgressMsg = Nothing
        ValidationProgressMessages.Clear()
        RaisePropertyChanged("ValidationProgressMessages")
        ValidationPassed = False
        IssuesFound = 0
        Processing = True
        Dim Sh As Worksheet = Nothing
        Try
            Sh = Me.Workbook.Worksheets.Item(0)
            ' Row index 3 holds the headings and data is read only from index 5, so a sheet of 4
            ' rows or fewer cannot hold data.
            If Sh.Rows.Count <= 4 Then
                LogIssue(-1, 0, "Not enough lines to be a Teacher Spreadsheet")
                Processing = False
                Return False
            End If
            ' Cell A1 must hold SpreadsheetName and cell C1 the template version. An empty cell
            ' has no Value, so ToString throws and the Catch logs "Can't Read Spreadsheet". These
            ' issues use LineNo -1, which selects the top rows when chosen.
            If Sh.Rows(0).Cells(0).Value.ToString <> SpreadsheetName Then
                LogIssue(-1, 0, "This spreadsheet does not contain the expected information or the headings do not match our standard template")
                Processing = False
                Return False
            End If
            If Sh.Rows(0).Cells(2).Value.ToString <> "V1.1" Then
                LogIssue(-1, 0, "This template has been replace with a newer version. Please export the latest version and transfer your data to that")
                Processing = False
                Return False
            End If
        Catch ex As Exception
            LogIssue(-1, 0, $"Can't Read Spreadsheet {ex.Message}")
            Processing = False
            Return False
        End Try
        ' Fixed progress marks for the header and column steps; MaxStages is set to the row count
        ' only later.
        ProgressStage = 3
        ColProperties = New Dictionary(Of String, SpeadsheetColumnMap)
        Dim ColsOk As Boolean = True
        Dim WBRec As Type = Nothing
        DataModelList.Clear()
        ' An unknown name leaves WBRec as Nothing, so GetProperties below throws and the Catch
        ' logs "Can't Read Columns".
        Select Case SpreadsheetName
            Case "Teachers"
                WBRec = GetType(TeacherWB)
            Case "Activity"
                WBRec = GetType(PupilActivityWB)
            Case "Instruments"
                WBRec = GetType(InstrumentWB)
            Case "Groups"
                WBRec = GetType(GroupWB)
        End Select
        Try
            Dim Properties As PropertyInfo() = WBRec.GetProperties
            For Each Prop In Properties
                Dim ImportRec As Boolean = True
                ' A property is skipped when an attribute whose type is named Import has
                ' InternalColumn set to True. The attribute is matched by name only.
                For Each a In Prop.CustomAttributes
                    If a.AttributeType.Name = "Import" Then
                        For Each n In a.NamedArguments
                            Select Case n.MemberName
                                Case "InternalColumn"
                                    If CBool(n.TypedValue.Value) Then
                                        ImportRec = False
                                    End If
                            End Select
                        Next
                    End If
                Next

                If ImportRec Then
                    Dim LoopCount As Integer = 0
                    Dim ColMap As New SpeadsheetColumnMap With {.ColNo = -1, .ColPropertyInfo = Prop, .DateFormat = SpeadsheetColumnMap.DateFormatEnum.None}

                    ' The column is the first heading in row index 3 that equals the property
                    ' name. LoopCount then holds that column's index and is reused below for the
                    ' date scan.
                    For Each HeaderCol In Sh.Rows(3).Cells
                        If Prop.Name = HeaderCol.Value Then
                            ColMap.ColNo = LoopCount
                            Exit For
                        End If
                        LoopCount += 1
                    Next
                    ' A missing column is logged and the scan goes on, so every missing heading is
                    ' reported before the check below stops validation.
                    If ColMap.ColNo = -1 Then
                        LogIssue(3, -1, $"Can't find column {Prop.Name}")
                        ColsOk = False
                    Else
                        'Now We have the Col No, check the dates if need be
                        If Prop.PropertyType Is GetType(Date) OrElse Prop.PropertyType Is GetType(Date?) Then
                            Dim DateFormat As SpeadsheetColumnMap.DateFormatEnum = SpeadsheetColumnMap.DateFormatEnum.DD_MMM_YY
                            For Each RowVal In Sh.Rows
                                Try
                                    If RowVal.Index > 4 AndAlso RowVal.Index < 100 AndAlso Not IsEmptyRow(RowVal) Then

                                        If Not IsCellEmpty(RowVal, LoopCount) Then
                                            Dim strDate As String = RowVal.Cells(LoopCount).Value
                                            If strDate.IndexOf("/") > 0 Then
                                                Dim SplitStr As String() = strDate.Split("/")
                                                If CInt(SplitStr(0)) > 12 Then
                                                    'first number greater than month, so must be DDMMYY
                                                    DateFormat = SpeadsheetColumnMap.DateFormatEnum.DD_MM_YY
                                                Else
                                                    If CInt(SplitStr(1)) > 12 Then
                                                        'Second number greater than month, so must be MMDDYY
                                                        DateFormat = SpeadsheetColumnMap.DateFormatEnum.MM_DD_YY
                                                    End If
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    End If
                                Catch ex As Exception
                                    LogIssue(RowVal.Index, 0, $"Can't Read Row {RowVal.Index.ToString} {ex.Message}")
                                End Try

                            Next
                            ColMap.DateFormat = DateFormat
                        End If
                        ' Only columns that were found are added, keyed by property name.
                        ColProperties.Add(Prop.Name, ColMap)
                    End If
                End If


            Next
        Catch ex As Exception
            LogIssue(3, -1, $"Can't Read Columns {ex.Message}")
            Processing = False
            Return False
        End Try

        ' Any missing column stops validation here, after all of them have been logged.
        If ColsOk = False Then
            Processing = False
            Return False
        End If

        ProgressStage = 5

        Try
            ' Progress then follows the row index, so on a 1000-row sheet, row 250 shows
            ' "Validating 250 of 1000".
            MaxStages = Sh.Rows.Count

            For Each ExcelRow In Sh.Rows
                Try
                    ProgressStage = ExcelRow.Index
                    ' Header rows up to index 4 and empty rows are skipped and get no record.
                    If ExcelRow.Index > 4 AndAlso Not IsEmptyRow(ExcelRow) Then

                        Select Case SpreadsheetName

                            Case "Teachers"
                                ' A False result from ValidateRow ends validation at once: later
                                ' rows are not read and ValidationPassed stays False.
                                If Await ValidateRow(Of Tortenix.ViewModels.TeacherWB)(ExcelRow) = False Then
                                    Processing = False
                                    Return False
                                End If
                            Case "Activity"
                                If Await ValidateRow(Of Tortenix.ViewModels.PupilActivityWB)(ExcelRow) = False Then
                                    Processing = False
                                    Return False
                                End If
                            Case "Instruments"
                                If Await ValidateRow(Of Tortenix.ViewModels.InstrumentWB)(ExcelRow) = False Then
                                    Processing = False
                                    Return False
                                End If
                            Case "Groups"
                                If Await ValidateRow(Of Tortenix.ViewModels.GroupWB)(ExcelRow) = False Then
                                    Processing = False
                                    Return False
                                End If
                        End Select
                    End If
                Catch ex As Exception
                    ' An exception in one row is logged against that row, and the loop moves on to
                    ' the next row.
                    LogIssue(ExcelRow.Index, 0, $"Can't Read Row {ExcelRow.Index.ToString} {ex.Message}")
                End Try
            Next

        Catch ex As Exception
        End Try

        ' Reached after the loop ends, either normally or through the outer Catch, and the
        ' progress is shown as complete.
        ProgressStage = MaxStages
        ' Any issue, including those from the date scan, keeps ValidationPassed False even though
        ' the method still returns True.
        If IssuesFound = 0 Then
            ValidationPassed = True
        End If
        Processing = False
        Return True
    End Function

    ''' <summary>
    ''' Hands every record of DataModelList to its CrossRef, in order and whatever its Validated
    ''' flag. Returns False only when a CrossRef reports failure; otherwise it returns True, and
    ''' CrossRefPassed shows whether any issue was logged.
    ''' </summary>
    Public Async Function CrossRefExcel() As Task(Of Boolean) Implements ISpreadsheetImportViewModel.CrossRefExcel
        ImportStage = ImportStageEnum.CrossRef
        CurrentValidationProgressMsg = Nothing
        ValidationProgressMessages.Clear()
        RaisePropertyChanged("ValidationProgressMessages")
        CrossRefPassed = False
        IssuesFound = 0
        Processing = True
        ' Parent's LinkModels starts empty on each run, before any record's CrossRef receives
        ' Parent.
        Parent.LinkModels = New Dictionary(Of String, List(Of IImportLinkedList))

        Try

            MaxStages = DataModelList.Count
            Dim count As Integer = 0

            For Each Item In DataModelList
                count += 1
                Try
                    ' Progress counts records from 1, against MaxStages set to the record count.
                    ProgressStage = count
                    Select Case SpreadsheetName

                        Case "Teachers"
                            If Await CrossRefRow(Of Tortenix.ViewModels.TeacherWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                        Case "Activity"
                            If Await CrossRefRow(Of Tortenix.ViewModels.PupilActivityWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                        Case "Instruments"
                            If Await CrossRefRow(Of Tortenix.ViewModels.InstrumentWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                        Case "Groups"
                            If Await CrossRefRow(Of Tortenix.ViewModels.GroupWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                    End Select

                Catch ex As Exception
                    LogIssue(count + 4, 0, $"Can't Read Row {Item.RowNo.ToString} {ex.Message}")
                End Try
            Next

        Catch ex As Exception
        End Try

        ProgressStage = MaxStages
        If IssuesFound = 0 Then
            CrossRefPassed = True
        End If
        Processing = False
        ' Raised after the loop so the grid reads the records again once CrossRef has worked on
        ' them.
        RaisePropertyChanged("DataModelList")
        Return True
    End Function
    Private Async Function CrossRefRow(Of T As {IImportModel})(ByVal ImportedItem As T) As Task(Of Boolean)

        Dim ErrorLogger1 = Sub(ErrorMessage As String)
                               LogIssue(ImportedItem.RowNo - 1, 0, ErrorMessage)
                           End Sub

        Dim RtnVal = Await ImportedItem.CrossRef(Parent, ErrorLogger1)
        ' A False result clears Processing and stops the stage; messages from CrossRef are logged
        ' at column 0.
        If RtnVal = False Then
            Processing = False
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Commits the dependency records once, through a fresh record of the sheet's type, and then
    ''' each record of DataModelList in order. Returns False only when a commit call reports
    ''' failure; otherwise it returns True, and CommitPassed shows whether any issue was logged.
    ''' </summary>
    Public Async Function CommitExcel() As Task(Of Boolean) Implements ISpreadsheetImportViewModel.CommitExcel
        ImportStage = ImportStageEnum.Commit
        CurrentValidationProgressMsg = Nothing
        ValidationProgressMessages.Clear()
        RaisePropertyChanged("ValidationProgressMessages")
        CommitPassed = False
        IssuesFound = 0
        Processing = True
        CommitStageDsc = SpreadsheetName
        Try
            Select Case SpreadsheetName
                Case "Teachers"
                    Dim TeacherObj As New TeacherWB
                    If Await CommitDependencyRecords(Of Tortenix.ViewModels.TeacherWB)(TeacherObj) = False Then
                        Processing = False
                        Return False
                    End If
                Case "Activity"
                    Dim ActivityObj As New PupilActivityWB
                    If Await CommitDependencyRecords(Of Tortenix.ViewModels.PupilActivityWB)(ActivityObj) = False Then
                        Processing = False
                        Return False
                    End If
                Case "Instruments"
                    Dim InstrumentObj As New InstrumentWB
                    If Await CommitDependencyRecords(Of Tortenix.ViewModels.InstrumentWB)(InstrumentObj) = False Then
                        Processing = False
                        Return False
                    End If
                Case "Groups"
                    Dim GroupObj As New GroupWB
                    If Await CommitDependencyRecords(Of Tortenix.ViewModels.GroupWB)(GroupObj) = False Then
                        Processing = False
                        Return False
                    End If
            End Select
        Catch ex As Exception
            LogIssue(0, 0, $"Can't process dependency records {ex.Message}")
        End Try

        Try
            ' The dependency sections changed MaxStages, ProgressStage and CommitStageDsc, so all
            ' three are set again for the row loop.
            MaxStages = DataModelList.Count
            CommitStageDsc = SpreadsheetName
            ProgressStage = 0
            Dim count As Integer = 0
            For Each Item In DataModelList
                count += 1
                Try
                    ProgressStage = count
                    Select Case SpreadsheetName

                        Case "Teachers"
                            If Await CommitRow(Of Tortenix.ViewModels.TeacherWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                        Case "Activity"
                            If Await CommitRow(Of Tortenix.ViewModels.PupilActivityWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                        Case "Instruments"
                            If Await CommitRow(Of Tortenix.ViewModels.InstrumentWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                        Case "Groups"
                            If Await CommitRow(Of Tortenix.ViewModels.GroupWB)(Item) = False Then
                                Processing = False
                                Return False
                            End If
                    End Select

                Catch ex As Exception
                    LogIssue(count + 4, 0, $"Can't Read Row {Item.RowNo.ToString} {ex.Message}")
                End Try
            Next

        Catch ex As Exception

        End Try
        ProgressStage = MaxStages
        If IssuesFound = 0 Then
            CommitPassed = True
        End If
        Processing = False
        ' Raised after the loop so the grid reads the committed records again.
        RaisePropertyChanged("DataModelList")
        Return True
    End Function
    ''' <summary>
    ''' Commits the records that the rows share, through a new record of the sheet's type. Its
    ''' ProgressAction first gives a section's record count and title (with 0), then -1 for each record.
    ''' </summary>
    Private Async Function CommitDependencyRecords(Of T As {IImportModel})(ByVal ImportObj As T) As Task(Of Boolean)

        ' A section of 40 records first calls with (40, 0, description), which sets MaxStages to
        ' 40, ProgressStage to 0 and the title. Its 40 calls with -1 then bring ProgressStage up
        ' to 40.
        Dim ProgressLogger1 = Sub(Count As Integer, Stage As Integer, StageDsc As String)
                                  If Stage = -1 Then
                                      ProgressStage += 1
                                  Else
                                      MaxStages = Count
                                      ProgressStage = Stage
                                      CommitStageDsc = StageDsc
                                  End If
                              End Sub
        Dim ErrorLogger1 = Sub(ErrorMessage As String)
                               LogIssue(0, 0, ErrorMessage)
                           End Sub
        Dim RtnVal = Await ImportObj.CommitDependencyRecords(Parent, ProgressLogger1, ErrorLogger1)
        ' A False result clears Processing and makes CommitExcel stop before any row is committed.
        If RtnVal = False Then
            Processing = False
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Works as CrossRefRow does but calls Commit. Errors are logged at RowNo - 1, the record's
    ''' sheet row index, and a False result stops the commit stage, leaving later records
    ''' uncommitted.
    ''' </summary>
    Private Async Function CommitRow(Of T As {IImportModel})(ByVal ImportedItem As T) As Task(Of Boolean)

        Dim ErrorLogger1 = Sub(ErrorMessage As String)
                               LogIssue(ImportedItem.RowNo - 1, 0, ErrorMessage)
                           End Sub
        Dim RtnVal = Await ImportedItem.Commit(Parent, ErrorLogger1)
        If RtnVal = False Then
            Processing = False
            Return False
        End If
        Return True
    End Function
End Class
