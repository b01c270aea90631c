' Drives a dialog in which the user picks a stored query, runs its SQL on the server, views the
' result grid, and exports it. Export can go to Excel, to comma-separated text saved to disk or
' uploaded by FTP, or to a list of email or SMS recipients. ExtractStage is the main switch:
' setting it to QueryDisplay starts ReadSQLServerDataAsync in the background with SQLCMD, and
' setting it back to QuerySelect clears the shown table. The private DataStage records whether the
' read has finished, and ShowToolBarTool combines it with ExtractStage and SelectedTabIndex to
' decide which buttons appear. Saving and uploading write the ExportText lines, so the ExportText
' command must run before them. ProcessCommandAsync routes each toolbar key to these steps and
' passes unknown keys to the communication handler, then to the base class.
Imports System.IO
Imports System.Text
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.Report
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' Implements IExcelViewModel through CurrentExportRecord, DataGridUID and GetFilteredDataAction;
''' the last is private to this class but still reachable through the interface.
''' </summary>
Public Class ExtractDataViewModel
    Inherits DialogViewModel
    Implements IExcelViewModel

#Region "Public Properties"
    Private m_ViewIsVisible As Boolean
    ''' <summary>
    ''' While False, ShowToolBarTool and ShowCommunicationTools hide every button, whatever the
    ''' stage.
    ''' </summary>
    Public Property ViewIsVisible As Boolean
        Get
            Return m_ViewIsVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ViewIsVisible, value) Then
                RaisePropertyChanged("ViewIsVisible")
            End If
        End Set
    End Property

    Private m_SQLCMD As String
    ''' <summary>
    ''' Sent as a plain, non-procedure command by ReadSQLServerDataAsync; RunQuery copies it from
    ''' the current query just before switching stage.
    ''' </summary>
    Public Property SQLCMD As String
        Get
            Return m_SQLCMD
        End Get
        Set(value As String)
            If ChangePropertyValue(m_SQLCMD, value) Then
                RaisePropertyChanged("SQLCMD")
            End If
        End Set
    End Property

    Private m_ExportText As List(Of String)
    ''' <summary>
    ''' Comma-separated lines built by BuildDefaultText, header first; WriteTextFile and the FTP
    ''' upload both send these lines, so the ExportText command must have built them first.
    ''' </summary>
    Public Property ExportText As List(Of String)
        Get
            Return m_ExportText
        End Get
        Set(value As List(Of String))
            If ChangePropertyValue(m_ExportText, value) Then
                RaisePropertyChanged("ExportText")
            End If
        End Set
    End Property

    Private m_ExportTextVisible As Boolean
    ''' <summary>
    ''' The setter also raises HideTabHeader because that property is computed from this one and has
    ''' no setter of its own to raise the change.
    ''' </summary>
    Public Property ExportTextVisible As Boolean
        Get
            Return m_ExportTextVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ExportTextVisible, value) Then
                RaisePropertyChanged("ExportTextVisible")
                RaisePropertyChanged("HideTabHeader")
            End If
        End Set
    End Property
    ''' <summary>
    ''' True until the ExportText command makes the text tab visible.
    ''' </summary>
    Public ReadOnly Property HideTabHeader As Boolean
        Get
            Return Not ExportTextVisible
        End Get
    End Property

    ''' <summary>
    ''' Shows the reading text until DataStage reaches Read, then the row count: a 25-row table
    ''' gives ' - Records Returned by Query : 25', and a null table counts as 0. Its change is
    ''' raised only at the end of a successful read.
    ''' </summary>
    Public ReadOnly Property RecordCountDsc As String
        Get
            Dim RC As String
            If DataStage = DataStageEnum.Read Then
                Dim Records As Integer = 0
                If ExtractDataTable IsNot Nothing Then
                    Records = ExtractDataTable.Rows.Count
                End If
                RC = $" - Records Returned by Query : {Records}"
            Else
                RC = " - Reading Data"
            End If
            Return RC
        End Get
    End Property

    Private m_LKQueryViewModelCollection As LKQueryViewModelCollection
    Public Property LKQueryViewModelCollection As LKQueryViewModelCollection
        Get
            Return m_LKQueryViewModelCollection
        End Get
        Set(value As LKQueryViewModelCollection)
            If ChangePropertyValue(m_LKQueryViewModelCollection, value) Then
                RaisePropertyChanged("LKQueryViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Forwards to the collection, so this class raises its change only through
    ''' SelectedQueryChanged; it needs LKQueryViewModelCollection to be set, which the constructor
    ''' does.
    ''' </summary>
    Public ReadOnly Property CurrentLKModel As LKQueryViewModel
        Get
            Return LKQueryViewModelCollection.CurrentLKModel
        End Get
    End Property

    Private m_SelectedIndex As Integer
    Public Property SelectedIndex As Integer
        Get
            Return m_SelectedIndex
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_SelectedIndex, value) Then
                RaisePropertyChanged("SelectedIndex")
            End If
        End Set
    End Property

    Private m_FieldChooserVisible As Boolean
    ''' <summary>
    ''' Flipped by the ColumnChooser command.
    ''' </summary>
    Public Property ColumnChooserVisible As Boolean
        Get
            Return m_FieldChooserVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FieldChooserVisible, value) Then
                RaisePropertyChanged("ColumnChooserVisible")
            End If
        End Set
    End Property

    Private m_InitialFilter As String
    ''' <summary>
    ''' Copied to the collection's LKFilterTag by InitialiseDataloadAsync after the lookups load;
    ''' this setter does not pass a later change on to the collection.
    ''' </summary>
    Public Property InitialFilter As String
        Get
            Return m_InitialFilter
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InitialFilter, value) Then
                RaisePropertyChanged("InitialFilter")
            End If

        End Set
    End Property

    Private m_RecordCardID As Guid
    Public Property RecordCardID As Guid
        Get
            Return m_RecordCardID
        End Get
        Set(value As Guid)
            If ChangePropertyValue(m_RecordCardID, value) Then
                RaisePropertyChanged("RecordCardID")
            End If
        End Set
    End Property

    Private m_ExtractStage As ExtractStageEnum = ExtractStageEnum.QuerySelect
    ''' <summary>
    ''' Side effects run only when ChangePropertyValue reports a change, so assigning the stage it
    ''' already has does not restart a read or clear the table.
    ''' </summary>
    Public Property ExtractStage As ExtractStageEnum
        Get
            Return m_ExtractStage
        End Get
        Set(value As ExtractStageEnum)
            If ChangePropertyValue(m_ExtractStage, value) Then
                RaisePropertyChanged("ExtractStage")
                Select Case value
                    Case ExtractStageEnum.QuerySelect
                        ' Clears only the shown grid; ExtractedDataTable keeps the rows last read.
                        ExtractDataTable = Nothing
                        QuerySelectVisible = True
                        QueryDisplayVisible = False
                    Case ExtractStageEnum.QueryDisplay
                        QuerySelectVisible = False
                        QueryDisplayVisible = True
                        UpdateStages = 0
                        BusyContent = "Reading Data"
                        BusyIndeterminate = True
                        IsBusy = True
                        ' The read runs on the thread pool without being awaited, so the setter
                        ' returns at once and IsBusy drops only when ReadSQLServerDataAsync
                        ' completes.
                        Task.Run(Async Function()
                                     Await ReadSQLServerDataAsync()
                                     IsBusy = False
                                 End Function)

                End Select
            End If
        End Set
    End Property

    Private m_QuerySelectVisible As Boolean = True
    Public Property QuerySelectVisible As Boolean
        Get
            Return m_QuerySelectVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_QuerySelectVisible, value) Then
                RaisePropertyChanged("QuerySelectVisible")
            End If
        End Set
    End Property

    Private m_QueryDisplayVisible As Boolean
    Public Property QueryDisplayVisible As Boolean
        Get
            Return m_QueryDisplayVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_QueryDisplayVisible, value) Then
                RaisePropertyChanged("QueryDisplayVisible")
            End If
        End Set
    End Property

    Private m_ExtractDataTable As DataTable
    ''' <summary>
    ''' Table bound to the grid. It is assigned only after XML columns are expanded, so the grid
    ''' never sees the raw XML columns. Each change refreshes the toolbar because the mail and SMS
    ''' tools test it.
    ''' </summary>
    Public Property ExtractDataTable As DataTable
        Get
            Return m_ExtractDataTable
        End Get
        Set(value As DataTable)
            If ChangePropertyValue(m_ExtractDataTable, value) Then
                RaisePropertyChanged("ExtractDataTable")
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property

    Private m_BaseTableName As String
    Public Property BaseTableName As String
        Get
            Return m_BaseTableName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_BaseTableName, value) Then
                RaisePropertyChanged("BaseTableName")
            End If
        End Set
    End Property

    Private m_CurrentExportRecord As Integer
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_CurrentExportRecord, value) Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    Private m_DataGridUID As String
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DataGridUID, value) Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    Private m_ExtractDsc As String
    Public Property ExtractDsc As String
        Get
            Return m_ExtractDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ExtractDsc, value) Then
                RaisePropertyChanged("ExtractDsc")
            End If
        End Set
    End Property

    Private _GetFilteredDataAction As Func(Of List(Of Object))
    ''' <summary>
    ''' Supplied from outside through IExcelViewModel; SendMessageAsync invokes it to get the rows
    ''' it reads contact fields from, so it must be set before a send.
    ''' </summary>
    Private Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
        Get
            Return _GetFilteredDataAction
        End Get
        Set(value As Func(Of List(Of Object)))
            _GetFilteredDataAction = value
        End Set
    End Property

    Public ReadOnly Property DisplayHeader As Boolean
        Get
            Return True

        End Get
    End Property

#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Progress of the background read: Reading while the query runs, Read once ExtractDataTable
    ''' holds the result, and NotRead again on a server failure. Toolbar rules and RecordCountDsc
    ''' key off Read.
    ''' </summary>
    Private DataStage As DataStageEnum = DataStageEnum.NotRead
    Private ReadOnly DataColumnDataWidth As New Dictionary(Of String, Short)
    ''' <summary>
    ''' Working table filled by ReadSQLServerDataAsync and then published as ExtractDataTable.
    ''' Unlike that property, it is not cleared on return to QuerySelect, and CreateExportTextAsync
    ''' takes its rows from here.
    ''' </summary>
    Private ExtractedDataTable As DataTable
    Private ExportViewModel As ExportViewModel = Nothing
#End Region

#Region "Enumerators"
    Private Enum DataStageEnum
        NotRead
        Reading
        Read
    End Enum

    ''' <summary>
    ''' Values start at 1, so the default 0 is not a member; the field initializer starts the stage
    ''' at QuerySelect.
    ''' </summary>
    Enum ExtractStageEnum
        QuerySelect = 1
        QueryDisplay = 2
        ExtractData = 3
    End Enum


#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the lookup collection with a back-reference to this view model before
    ''' InitialiseViewModel runs, so CurrentLKModel can be read from then on.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.LKQueryViewModelCollection = New LKQueryViewModelCollection With {.ExtractDataViewModel = Me}
        Me.InitialiseViewModel()


    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Raises the change for the forwarding CurrentLKModel, which cannot raise its own when the
    ''' collection's current item moves.
    ''' </summary>
    Public Sub SelectedQueryChanged()
        RaisePropertyChanged("CurrentLKModel")
    End Sub

    ''' <summary>
    ''' Builds one header line of column names and one line per given row, joining values with
    ''' commas in ExtractDataTable column order. Values are written exactly as ToString returns
    ''' them, with no quoting. Example: columns Id and Name with a row 1, Ann give 'Id,Name' then
    ''' '1,Ann'; a DBNull prints as empty. ExtractDataTable must be non-null.
    ''' </summary>
    Private Sub BuildDefaultText(ExportDataRows As List(Of DataRow))
        Dim TitleLine As New StringBuilder
        Dim ExportLines As New List(Of String)

        Dim I As Int16 = 0
        For Each C As DataColumn In ExtractDataTable.Columns
            If I > 0 Then
                TitleLine.Append(","c)
            End If
            TitleLine.Append(C.ColumnName)
            I += 1
        Next
        ExportLines.Add(TitleLine.ToString)

        For Each R As DataRow In ExportDataRows
            Dim CurrentLine As New StringBuilder
            I = 0
            For Each C In ExtractDataTable.Columns
                If I > 0 Then
                    CurrentLine.Append(","c)
                End If
                CurrentLine.Append(R.Item(C).ToString)
                I += 1
            Next
            ExportLines.Add(CurrentLine.ToString)
        Next
        ExportText = ExportLines
    End Sub

    Private Sub WriteTextFile(FileName As String)
        ' Overwrites any existing file, since append is False, and writes UTF-16 text with one
        ' line per ExportText entry.
        Using SW As New StreamWriter(FileName, False, System.Text.Encoding.Unicode)
            SW.AutoFlush = True
            For Each RS As String In ExportText
                SW.WriteLine(RS)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Treats ExportFileName as a format string followed by comma-separated argument names; each
    ''' argument named Date, quoted or not, becomes Date.Now, and other names add nothing. Example:
    ''' 'Out_{0:yyyyMMdd}.txt,Date' gives Out_ followed by today's date in that pattern. Returns
    ''' empty when no export model or name is set.
    ''' </summary>
    Private Function GetExportFileName() As String
        Dim ExportFileName As String = ""
        If ExportViewModel IsNot Nothing AndAlso ExportViewModel.ExportFileName <> "" Then
            ' Splitting on every comma means the format text itself cannot contain a comma, and a
            ' placeholder without a matching Date argument makes String.Format throw.
            Dim FileParts As String() = ExportViewModel.ExportFileName.Split(","c)
            Dim ForMatText As String = FileParts(0).Trim
            Dim Parameters As New List(Of Object)
            For I = 1 To FileParts.Length - 1
                Dim P As String = FileParts(I).Trim.Trim(""""c)
                If P = "Date" Then
                    Parameters.Add(Date.Now)
                End If
            Next
            ExportFileName = String.Format(ForMatText, Parameters.ToArray)
        End If
        Return ExportFileName
    End Function

#End Region

#Region "Menu/Toolbar"
    ''' <summary>
    ''' Registers the keys that ShowToolBarTool, SetToolBarToolTip and ProcessCommandAsync switch
    ''' on, so a renamed key must change in all of them. Visibility and tooltips are lambdas, so
    ''' they follow the current state rather than being fixed here.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Previous", .ButtonPath = "Backward", .ToolBarToolTip = "Previous Stage", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Previous"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("Previous")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ColumnChooser", .ButtonPath = "ColumnChooser", .ToolBarToolTip = "Select Columns", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ColumnChooser"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ColumnChooser")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExportToExcel", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenGridInExcel", "Open Grid in Excel"), .ButtonPath = "ExportToExcel", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportToExcel"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExportToExcel")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExportText", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenGridAsATextFile", "Open Grid as a Text File"), .ButtonPath = "ExportText", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportText"), .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExportText")})
        ToolBarItems.Add(New ToolBarItem(
            ) With {.ToolBarItemKey = "SaveText",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveTextToFile", "Save Text To File"),
                    .ButtonPath = "SaveRecord",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveText"),
                    .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SaveText")})
        ToolBarItems.Add(New ToolBarItem(
            ) With {.ToolBarItemKey = "UploadTextFileToFTP",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("UploadTextFileToFTP", "Upload text file to FTP location"),
                    .ButtonPath = "UploadTextFileToFTP",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("UploadTextFileToFTP"),
                    .ToolBarItemToolTipAction = Function() SetToolBarToolTip("UploadTextFileToFTP")})
        DefineCommunicationTools()

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' A hidden view shows nothing. Otherwise the base class answers first, and these rules apply
    ''' only when it returns Nothing; unknown keys end up False.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        If Not ViewIsVisible Then Return False
        Dim Vis As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        If Not Vis.HasValue Then
            Select Case ToolBarItemKey
                Case "Previous"
                    Select Case ExtractStage
                        Case ExtractStageEnum.QuerySelect
                            Vis = False
                        Case ExtractStageEnum.QueryDisplay
                            Vis = True
                        Case Else
                            Vis = False
                    End Select
                Case "ExportToExcel"
                    ' Data buttons need a finished read in the QueryDisplay stage, or the
                    ' ExtractData stage.
                    Vis = (DataStage = DataStageEnum.Read AndAlso ExtractStage = ExtractStageEnum.QueryDisplay) Or
                        ExtractStage = ExtractStageEnum.ExtractData
                Case "ExportText"
                    ' AndAlso binds tighter than Or, so the tab test guards only the QueryDisplay
                    ' branch, and in ExtractData the button shows on any tab. Example: tab 1,
                    ' QueryDisplay and Read give False here, but True for SaveText and
                    ' UploadTextFileToFTP.
                    Vis = (SelectedTabIndex = 0 AndAlso (DataStage = DataStageEnum.Read AndAlso ExtractStage = ExtractStageEnum.QueryDisplay) Or
                        ExtractStage = ExtractStageEnum.ExtractData)
                Case "SaveText"
                    ' Tab 1 is the tab the ExportText command switches to after building the text.
                    Vis = (SelectedTabIndex = 1 AndAlso (DataStage = DataStageEnum.Read AndAlso ExtractStage = ExtractStageEnum.QueryDisplay) Or
                        ExtractStage = ExtractStageEnum.ExtractData)
                Case "UploadTextFileToFTP"
                    Vis = (SelectedTabIndex = 1 AndAlso (DataStage = DataStageEnum.Read AndAlso ExtractStage = ExtractStageEnum.QueryDisplay) Or
                        ExtractStage = ExtractStageEnum.ExtractData)
                Case "ColumnChooser"
                    Vis = (DataStage = DataStageEnum.Read AndAlso ExtractStage = ExtractStageEnum.QueryDisplay) Or
                        ExtractStage = ExtractStageEnum.ExtractData

                Case Else
                    Vis = False
            End Select
        End If
        Return Vis
    End Function

    ''' <summary>
    ''' Mail and SMS need a current query of type 3 and a loaded table, because SendMessageAsync
    ''' reads contacts from the grid rows. The other listed tools are hidden, and unlisted keys
    ''' return Nothing.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        If Not ViewIsVisible Then Return False
        Select Case ToolBarItemKey
            Case "SendMail"
                Return CurrentLKModel IsNot Nothing AndAlso CurrentLKModel.QueryType = 3 AndAlso ExtractDataTable IsNot Nothing
            Case "SendSMS"
                Return CurrentLKModel IsNot Nothing AndAlso CurrentLKModel.QueryType = 3 AndAlso ExtractDataTable IsNot Nothing
            Case "Messaging"
                Return False
            Case "SecureMessage"
                Return False
            Case "AddJournalEntry"
                Return False
        End Select
        Return Nothing
    End Function
#End Region

#Region "Data Load Processing"

    ''' <summary>
    ''' Loads the lookup queries with an empty filter, then the shared ones unless the current
    ''' customer number is 100001. A failure in the first load skips the second, and the returned
    ''' context comes from whichever load ran last. The filter tag is applied and the toolbar
    ''' refreshed whether or not loading succeeded.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Dim CRC As ServerReplyContext = Await Me.LKQueryViewModelCollection.LoadLookupItemsAsync("")
        If CRC.Success AndAlso XperiosViewModel.CurrentCustomerModel.CustomerNo <> 100001 Then
            CRC = Await Me.LKQueryViewModelCollection.LoadSharedLookupItemsAsync
        End If
        LKQueryViewModelCollection.LKFilterTag = InitialFilter
        ToolbarCoordinator.RefreshToolbarOnce()
        Return CRC
    End Function

#End Region

#Region "Button Processing"
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "ExportToExcel"
                ExportGridToExcel(Me)
                Return New CommandReplyContext(True)
            Case "ExportText"
                ' The text is built before switching to tab 1, where SaveText and
                ' UploadTextFileToFTP become visible, so they have lines to write.
                Await CreateExportTextAsync()
                ExportTextVisible = True
                SelectedTabIndex = 1
                Return New CommandReplyContext(True)
            Case "SaveText"
                Dim FileName As String = GetExportFileName()
                ' The computed name is only the dialog's default; an empty reply skips writing.
                FileName = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SaveFileDialog("TXT files (*.txt)|*.txt", "", FileName)
                If FileName <> "" Then
                    WriteTextFile(FileName)
                End If
                Return New CommandReplyContext(True)
            Case "UploadTextFileToFTP"
                ' Upload needs a name from the export definition; without one, nothing is sent and
                ' no message is shown.
                Dim FileName As String = GetExportFileName()
                If FileName <> "" Then
                    Await UploadTextFileToFTPAsync(FileName)
                End If
                Return New CommandReplyContext(True)
            Case "RunQuery"
                ' SQLCMD must be set before ExtractStage, because the stage setter starts the read
                ' with it at once.
                SQLCMD = CurrentLKModel.QuerySQL
                ExtractStage = ExtractStageEnum.QueryDisplay
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)
            Case "Previous"
                ' Returning to QuerySelect clears the shown table through the ExtractStage setter.
                ExtractStage = ExtractStageEnum.QuerySelect
                ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)
            Case "ColumnChooser"
                ColumnChooserVisible = Not ColumnChooserVisible
                Return New CommandReplyContext(True)
            Case "CopyAPIQuery"
                Dim LKModel As LKQueryViewModel = LKQueryViewModelCollection.CurrentLKModel
                ClipboardSave(LKModel.APIQuery)
                Return New CommandReplyContext(True)
            Case Else
                ' Unhandled keys go to the communication handler first, and to the base class only
                ' if that handler reports the command unprocessed.
                Dim CRC As CommandReplyContext = Await ProcessCommunicationCommandAsync(CStr(Param))
                If CRC.CommandProcessed Then
                    Return CRC
                Else
                    Return Await MyBase.ProcessCommandAsync(Param)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Runs SQLCMD, expands XML columns into ordinary string columns, then publishes the table and
    ''' marks the data Read. On a server failure the error is shown, the stage resets to NotRead and
    ''' nothing is published.
    ''' </summary>
    Private Async Function ReadSQLServerDataAsync() As Task
        DataStage = DataStageEnum.Reading
        Using SQLProxy As New SQLManagerProxy
            Dim CommandModel As New SQLCommandModel With {.Commandtext = SQLCMD, .isProceedure = False}

            Dim CRC As ServerObjectReplyContext(Of DataTable) = Await SQLProxy.ExecuteSelectAsJsonAsync(CommandModel)
            If CRC.Success Then
                ExtractedDataTable = CRC.ReplyObject
                If ExtractedDataTable IsNot Nothing Then
                    'json decode xml columns to nodes
                    Dim XMLCOlumns As New List(Of DataColumn)
                    ' Any column whose name ends in XML (case-sensitive) holds serialized field
                    ' lists. These columns are collected first because new columns are added to
                    ' the same table while rows are processed.
                    For Each C In ExtractedDataTable.Columns
                        If CStr(C.ColumnName).EndsWith("XML") Then
                            XMLCOlumns.Add(C)
                        End If
                    Next
                    If XMLCOlumns.Count > 0 Then
                        For Each R In ExtractedDataTable.Rows
                            For Each C In XMLCOlumns
                                Dim RowValue As Object = R(C.ColumnName)
                                ' DBNull and empty values are skipped, so that row gets no
                                ' expanded values from this column.
                                Dim RowString As String = If(RowValue Is DBNull.Value, Nothing, CStr(RowValue))
                                If RowString IsNot Nothing AndAlso RowString IsNot DBNull.Value AndAlso RowString <> "" Then
                                    Dim RowNode As Xml.Linq.XElement
                                    Try
                                        ' The parsed root's first child is the first record
                                        ' element, and each record holds field elements read by
                                        ' local name. A value that does not parse shows an error,
                                        ' and Exit For leaves the column loop, so the row's
                                        ' remaining XML columns are skipped and the next row
                                        ' carries on.
                                        RowNode = Xml.Linq.XElement.Parse(RowString).FirstNode
                                    Catch ex As Exception
                                        DisplayErrorMessage("Reading Data", ex)
                                        Exit For
                                    End Try
                                    While RowNode IsNot Nothing
                                        Dim FieldNode As Xml.Linq.XElement = RowNode.FirstNode
                                        Dim Label As String = ""
                                        Dim BaseFieldType As String = ""
                                        Dim ReplyValue As String = ""
                                        Dim ColumnName As String = ""
                                        Try
                                            While FieldNode IsNot Nothing

                                                Select Case FieldNode.Name.LocalName
                                                    Case "id"
                                                        Dim Value As String = FieldNode.Value
                                                    Case "fieldType"
                                                        BaseFieldType = FieldNode.Value
                                                    Case "label"
                                                        Label = FieldNode.Value
                                                    Case "value"
                                                        ReplyValue = FieldNode.Value
                                                    Case "columnname"
                                                        ColumnName = FieldNode.Value
                                                End Select
                                                FieldNode = FieldNode.NextNode
                                            End While
                                            ' Without a usable columnname, the name is built from
                                            ' the label by title-casing each space-separated word
                                            ' and joining them, so 'date of birth' becomes
                                            ' 'DateOfBirth'. An all-capital word stays capital
                                            ' because ToTitleCase leaves such words unchanged.
                                            If ColumnName = "" OrElse ColumnName = "columnname" Then
                                                Dim Name As String = ""
                                                Dim Parts() As String = Label.Split(" ")
                                                For Each P In Parts
                                                    Name &= Threading.Thread.CurrentThread.CurrentUICulture.TextInfo.ToTitleCase(P)
                                                Next
                                                ColumnName = Name
                                            End If
                                        Catch ex As Exception
                                            DisplayErrorMessage("Reading Data", ex)
                                            Exit For
                                        End Try
                                        Try
                                            Dim Col As DataColumn
                                            ' The first record that names a field creates its
                                            ' column, typed String whatever fieldType says and
                                            ' given the prefix xml. Later rows reuse that column,
                                            ' and rows processed before it was created hold DBNull
                                            ' there. The value is stored trimmed.
                                            If Not ExtractedDataTable.Columns.Contains(ColumnName) Then
                                                Dim newType As Type
                                                Select Case BaseFieldType
                                                    Case "TextItem", "MultilineItem"
                                                        newType = GetType(String)
                                                    Case Else
                                                        newType = GetType(String)
                                                End Select
                                                Col = New DataColumn(ColumnName, newType)
                                                Col.Prefix = "xml"
                                                ExtractedDataTable.Columns.Add(Col)
                                            Else
                                                Col = ExtractedDataTable.Columns(ColumnName)
                                            End If
                                            R(Col) = ReplyValue.Trim
                                        Catch ex As Exception
                                            ' A failure storing one field is reported, and the
                                            ' loop moves on to the next record.
                                            DisplayErrorMessage("Reading Data", ex)
                                        End Try
                                        RowNode = RowNode.NextNode
                                    End While
                                End If
                            Next
                        Next
                        'delete xml columns
                        For Each C In XMLCOlumns
                            ' Source XML columns are removed only after every row is processed, so
                            ' the expanded columns replace them in the published table.
                            ExtractedDataTable.Columns.Remove(C.ColumnName)
                        Next
                    End If
                End If
                ExtractDataTable = ExtractedDataTable
                DataStage = DataStageEnum.Read
                RaisePropertyChanged("RecordCountDsc")
            Else
                DisplayErrorMessage("Read Data", CRC.ErrorContext)
                DataStage = DataStageEnum.NotRead
                Return
            End If
        End Using
        ' Runs after DataStage is Read, so toolbar rules that need a finished read now pass; the
        ' refresh in the ExtractDataTable setter ran while the stage was still Reading.
        ToolbarCoordinator.RefreshToolbarOnce()


    End Function

    ''' <summary>
    ''' Builds the text lines from every row of ExtractedDataTable rather than the grid's filtered
    ''' rows, using ExtractDataTable's columns. For a type 7 query with an export id, it first loads
    ''' that export's models.
    ''' </summary>
    Private Async Function CreateExportTextAsync() As Task
        Dim CRC As ServerModelListReplyContext(Of ExportModel)
        If CurrentLKModel.QueryType = 7 AndAlso CurrentLKModel.ExportID.HasValue Then
            Dim ExportVMC As New ExportViewModelCollection(RootViewModel, Me)
            CRC = Await ExportVMC.LoadExportModels("", CType(CurrentLKModel.ExportID, Guid), 7)
        End If
        Dim ExportDataRows = ExtractedDataTable.Rows.Cast(Of DataRow).ToList()

        BuildDefaultText(ExportDataRows)
    End Function

    ''' <summary>
    ''' Sends the current ExportText lines as the named file, using the FTP host, port and
    ''' credentials of the current configuration. The upload runs on a thread pool task so the busy
    ''' indicator can show, and IsBusy is cleared before the success or failure message on either
    ''' path.
    ''' </summary>
    Private Async Function UploadTextFileToFTPAsync(FileName As String) As Task
        BusyContent = "Uploading File"
        IsBusy = True

        Await Task.Run(
            Sub()
                Try
                    ExportManager.UploadStringArrayToFtp(ExportText.ToArray, XperiosViewModel.CurrentConfiguration.FTPHost, XperiosViewModel.CurrentConfiguration.FTPPort, XperiosViewModel.CurrentConfiguration.FTPUsername, XperiosViewModel.CurrentConfiguration.FTPPassword, FileName)
                    IsBusy = False
                    DisplayMessage("Upload File", "Upload Completed")
                Catch ex As Exception
                    IsBusy = False
                    DisplayErrorMessage("Upload Text File to FTP Failed", ex.Message)
                End Try
            End Sub)
    End Function
#End Region

#Region "Standard Email Message"
    ''' <summary>
    ''' Gathers recipients from the grid's filtered rows and hands a prepared
    ''' CommunicationsViewModel to the view loader. Rows must carry the Contact columns read below.
    ''' A row with a null ContactID is skipped, and only contacts with a non-empty email are added,
    ''' already selected, in email and SMS mode alike.
    ''' </summary>
    Public Async Function SendMessageAsync(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task
        Dim CommViewModel As New CommunicationsViewModel(Me, Me, CommunicationMode)
        CommViewModel.DefineStandardContactList()
        ' For two named queries in email mode, email templates are loaded and a fixed invitation
        ' subject is set; a template load failure stops the send before any recipients are
        ' gathered.
        If CommunicationMode = CommunicationsViewModel.CommunicationModeEnum.Email AndAlso (CurrentLKModel.QueryDsc = "Zendevio - List Unregistered Bookers with current Activity" OrElse
           CurrentLKModel.QueryDsc = "Zendevio - List Unregistered Schools with current Activity") Then
            Dim ContentTypes As New List(Of MessageContentTemplateModel.MessageContentTypeEnum) From {MessageContentTemplateModel.MessageContentTypeEnum.Email}
            Dim CRC As ServerReplyContext = Await CommViewModel.LoadTemplatesAsync(ContentTypes, False)
            If Not CRC.Success Then
                DisplayErrorMessage("Get Templates", CRC.ErrorContext)
                Return
            End If
            CommViewModel.Subject = String.Format("Invite to create a Music Service Online Account")
        End If

        ' Progress is sized to the full table's row count, although recipients come from the
        ' filtered rows.
        Using UosU As New UnitOfScreenUpdate(Me, "Prepare Communications Info", ExtractDataTable.Rows.Count, 100)
            Dim Data As List(Of Object) = GetFilteredDataAction.Invoke()
            For Each Row In Data
                If Row("ContactID") IsNot DBNull.Value Then
                    Dim CommInfo = New CommunicationInfoViewModel With {.ContactID = CType(Row("ContactID"), Guid?),
                                                                                    .Individual = CBool(Row("ContactIndividual")),
                                                                                    .Title = Convert.ToString(Row("ContactTitle")),
                                                                                    .FirstName = Row("ContactFirstName"),
                                                                                    .ContactName = Row("ContactLastName"),
                                                                                    .Email = Convert.ToString(Row("ContactEmail")),
                                                                                    .Mobile = Convert.ToString(Row("ContactMobile"))}
                    If CommInfo.Email <> "" Then
                        CommInfo.IsSelected = True
                        CommViewModel.Recipients.Add(CommInfo)
                    End If
                End If
            Next
        End Using
        ' More than one recipient selects contact-list mode; one recipient, or none, selects
        ' single mode.
        CommViewModel.RecipientMode = CType(If(CommViewModel.Recipients.Count > 1, CommunicationsViewModel.RecipientModeEnum.ContactList, CommunicationsViewModel.RecipientModeEnum.Single), CommunicationsViewModel.RecipientModeEnum)
        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).ProcessCommunication(CommViewModel)

    End Function

#End Region

End Class
