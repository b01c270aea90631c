' Loads a report definition (.rptx) either from a source tree on disk or from an assembly's
' embedded resources, and fetches the report's data through a SQL proxy. The constructors fill the
' definition stream and record where it came from. They also either create an empty SqlCommand for
' the caller to configure or keep a supplied data source. ReadDataAsync then copies that command
' into a transport model, awaits the query, stores the reply object as the data source and
' flattens label/value XML columns into extra string columns. ErrorStatus is the shared failure
' flag set by the constructor, schema reading and data reading, so callers check it after each
' step.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.IO
Imports Tortenix.Models


Public Class TortenixReport


    ''' <summary>
    ''' Raised on the thread calling ReadSchemaInfo about every 500 ms while the schema thread runs,
    ''' with empty EventArgs, so a listener can show activity during the blocking wait.
    ''' </summary>
    Public Event Progress(ByVal sender As Object, ByVal e As System.EventArgs)


#Region "Properties"
    Private m_ReportSQLCommand As SqlClient.SqlCommand

    Public ReadOnly Property ReportSQLCommand() As SqlClient.SqlCommand
        Get
            Return m_ReportSQLCommand
        End Get
    End Property

    ''' <summary>
    ''' Holds either the object passed to the constructor or, after ReadDataAsync succeeds, the
    ''' proxy's reply object; ExpandXMLColumns acts on it only when it is a DataSet.
    ''' </summary>
    Public Property ReportDataSource() As Object

    Private m_dsReportSchemaInfo As System.Data.DataSet
    Public Property dsReportSchemaInfo() As System.Data.DataSet
        Get
            ' The first get runs ReadSchemaInfo; when that leaves the field Nothing (no command
            ' and no data source), later gets try again.
            If m_dsReportSchemaInfo Is Nothing Then
                ReadSchemaInfo()
            End If
            Return m_dsReportSchemaInfo
        End Get
        Set(ByVal value As System.Data.DataSet)
            m_dsReportSchemaInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Set True by constructor failures and by any failure in ReadDataAsync; ReadDataAsync and
    ''' ReadSchemaInfo reset it to False before starting, so it reflects the latest step.
    ''' </summary>
    Public Property ErrorStatus As Boolean

    Private m_ReportDefinitionName As String
    Public ReadOnly Property ReportDefinitionName() As String
        Get
            Return m_ReportDefinitionName
        End Get
    End Property
    Private m_ReportDefinition As Stream
    Public ReadOnly Property ReportDefinition() As Stream
        Get
            Return m_ReportDefinition
        End Get
    End Property

    ''' <summary>
    ''' The dictionary is returned directly, so callers add entries to the same instance the report
    ''' keeps.
    ''' </summary>
    Public ReadOnly Property RunTimeLocalFields() As Dictionary(Of String, Object)
        Get
            Return m_RunTimeLocalFields
        End Get
    End Property

    Public ReadOnly Property RunTimeLocalImages() As Dictionary(Of String, Byte())
        Get
            Return m_RunTimeLocalImages
        End Get
    End Property
    Private m_ReportSource As String
    Public ReadOnly Property ReportSource() As String
        Get
            Return m_ReportSource
        End Get
    End Property

    Private m_DesignFileName As String = ""
    Public ReadOnly Property DesignFileName() As String
        Get
            Return m_DesignFileName
        End Get
    End Property

    Private m_DataThread As Threading.Thread
    Public ReadOnly Property DataThread() As Threading.Thread
        Get
            Return m_DataThread
        End Get

    End Property
    Private m_SuppressNoDataWarning As Boolean = False
    Public Property SuppressNoDataWarning() As Boolean
        Get
            Return m_SuppressNoDataWarning
        End Get
        Set(ByVal value As Boolean)
            m_SuppressNoDataWarning = value
        End Set
    End Property

    Public ReadOnly Property SQLCmdText() As String
        Get
            If ReportSQLCommand Is Nothing Then
                Return ""
            End If

            Dim SQLERR As New Text.StringBuilder
            If ReportSQLCommand.CommandType = CommandType.StoredProcedure Then
                SQLERR.Append("exec ")
            End If
            SQLERR.Append(ReportSQLCommand.CommandText)
            ' Count is used as a Boolean, so any nonzero count enters; with no parameters only the
            ' command text, plus any exec prefix, is returned.
            If ReportSQLCommand.Parameters.Count Then
                SQLERR.Append(" ")
                Dim i As Integer = 0
                For Each Param As SqlClient.SqlParameter In ReportSQLCommand.Parameters
                    i = i + 1
                    SQLERR.Append(Param.ParameterName)
                    SQLERR.Append("=")
                    Select Case Param.DbType
                        'only text strings do we put in quotes
                        Case DbType.AnsiString, DbType.Guid, DbType.String, DbType.Time, DbType.AnsiStringFixedLength, DbType.StringFixedLength
                            SQLERR.Append("'")
                            SQLERR.Append(Param.Value)
                            SQLERR.Append("'")
                        ' String.Format with no provider uses the current culture, so the month
                        ' abbreviation follows it and seconds are dropped.
                        Case DbType.Date, DbType.DateTime
                            SQLERR.Append("'")
                            SQLERR.Append(String.Format("{0:dd-MMM-yy HH:mm}", Param.Value))
                            SQLERR.Append("'")
                        Case Else
                            SQLERR.Append(Param.Value)
                    End Select
                    ' The counter adds a comma after every parameter but the last.
                    If i < ReportSQLCommand.Parameters.Count Then
                        SQLERR.Append(",")
                    End If
                Next
            End If
            Return SQLERR.ToString
        End Get
    End Property

#End Region

#Region "CTOR"
    ''' <summary>
    ''' The shorter overloads pass an empty variation name and no data source, so they always end up
    ''' with a fresh SqlCommand to fill in.
    ''' </summary>
    Public Sub New(ByVal CallingAssembly As Reflection.Assembly, ByVal ReportDefinitionName As String)
        Me.New(CallingAssembly, ReportDefinitionName, "", Nothing)
    End Sub
    Public Sub New(ByVal CallingAssembly As Reflection.Assembly, ByVal ReportDefinitionName As String, ByVal VariationName As String)
        Me.New(CallingAssembly, ReportDefinitionName, VariationName, Nothing)
    End Sub
    Public Sub New(ByVal CallingAssembly As Reflection.Assembly, ByVal ReportDefinitionName As String, ByVal VariationName As String, ByVal Datasource As Object)
        ' The field is still Nothing during construction, so in effect a command is created
        ' exactly when no data source is given; callers configure it through ReportSQLCommand.
        If Datasource Is Nothing AndAlso m_ReportSQLCommand Is Nothing Then
            m_ReportSQLCommand = New SqlClient.SqlCommand
        End If
        ReportDataSource = Datasource
        m_ReportDefinitionName = ReportDefinitionName
        Const RptxExtention As String = ".rptx"
        Dim DesignFile As String = ""
        If m_ReportDefinition Is Nothing Then
            ' When set, the design is read from the source tree above the calling assembly's
            ' folder; otherwise the embedded resource is used.
            If Bootstrapper.UseVisualStudioVersionReports Then
                Dim SourceCodeRoot As String = System.IO.Path.GetDirectoryName(CallingAssembly.Location).ToLower
                ' The path is lower-cased so the literal matches any casing of the folder, then
                ' the proper-case name is appended. For example,
                ' "c:\src\tortenix.education\app\bin" becomes "c:\src\Tortenix.Education". If the
                ' path has no such folder, LastIndexOf gives -1 and Substring throws.
                SourceCodeRoot = SourceCodeRoot.Substring(0, SourceCodeRoot.LastIndexOf("\tortenix.education")) & "\Tortenix.Education"
                ' Searches the tree depth-first for the exact file name. An empty result fails
                ' construction with ErrorStatus set and no definition stream.
                DesignFile = FindFile(New System.IO.DirectoryInfo(SourceCodeRoot), ReportDefinitionName & RptxExtention)
                If DesignFile = "" Then
                    BaseViewModel.DisplayErrorMessage("Report", "Problem reading the embedded Report file (" & ReportDefinitionName & RptxExtention & ") - Standard Report not found")
                    ErrorStatus = True
                    Return
                End If

                'Create a Stream object so that the stream can be disposed as a part of the report
                Dim FS As New FileStream(DesignFile, FileMode.Open, FileAccess.Read)
                ' The whole file is copied into memory and closed straight away, so the
                ' MemoryStream holds no file handle; the Length-1 upper bound gives exactly Length
                ' bytes.
                Dim bytes(FS.Length - 1) As Byte
                FS.Read(bytes, 0, FS.Length)
                FS.Close()

                m_ReportDefinition = New IO.MemoryStream(bytes)
                m_ReportSource = "Development Source"

            Else

                Try
                    ' The resource name is the assembly name, the report name and the extension
                    ' joined with dots, e.g. "Tortenix.Reports" and "Sales" give
                    ' "Tortenix.Reports.Sales.rptx". A missing resource yields Nothing rather than
                    ' an exception, which the check below handles.
                    m_ReportDefinition = CallingAssembly.GetManifestResourceStream((CallingAssembly.GetName.Name & "." & ReportDefinitionName & RptxExtention))
                    m_ReportSource = "Embedded"
                Catch ex As Exception
                    Dim ExtraErrorInfo As String = ""
                    ' InnerException can be Nothing; the empty Catch swallows the resulting error,
                    ' so the message then just ends with a colon.
                    Try
                        ExtraErrorInfo = ex.InnerException.ToString
                    Catch ex2 As Exception
                    End Try
                    BaseViewModel.DisplayErrorMessage("Report", "Problem reading the embedded Report file " & CallingAssembly.GetName.Name & "." & ReportDefinitionName & RptxExtention & " - Check Report exists and is embedded - " & ex.Message & ":" & ExtraErrorInfo)
                    ErrorStatus = True
                    Return
                End Try

                If m_ReportDefinition Is Nothing Then
                    BaseViewModel.DisplayErrorMessage("Report", "Problem reading the embedded Report file " & CallingAssembly.GetName.Name & "." & ReportDefinitionName & RptxExtention & " - Check Report exists and is embedded")
                    ErrorStatus = True
                    Return
                End If
            End If
            ' Only the development path fills DesignFile, so for embedded reports DesignFileName
            ' stays "".
            m_DesignFileName = DesignFile
        End If
    End Sub

    ''' <summary>
    ''' Copies the value, name and direction of each parameter into transport models in collection
    ''' order; type and size are not carried over. With no parameters the upper bound is -1, giving
    ''' an empty array.
    ''' </summary>
    Private Function getSqlParameters(ByVal sqlCommand As SqlClient.SqlCommand) As SQLParameterModel()

        Dim ReplyObject(sqlCommand.Parameters.Count - 1) As SQLParameterModel
        Dim DataParametersIndex As Int16 = 0
        Dim SqlParameter As SqlClient.SqlParameter
        For Each SqlParameter In sqlCommand.Parameters
            With SqlParameter
                Dim SQLParam As New SQLParameterModel
                SQLParam.Value = .Value
                SQLParam.ParameterName = .ParameterName
                SQLParam.Direction = .Direction
                ReplyObject(DataParametersIndex) = SQLParam
                DataParametersIndex += 1
            End With
        Next
        Return ReplyObject

    End Function

#End Region

#Region "Data"

#Region "Data Retrieval"
    ''' <summary>
    ''' Blocks the caller until the schema thread ends, polling every 500 ms and raising Progress
    ''' each time. As a background thread it does not keep the process alive.
    ''' </summary>
    Sub ReadSchemaInfo()
        If m_ReportSQLCommand IsNot Nothing Then
            Dim SchemaThread As New Threading.Thread(AddressOf SchemaWorker_DoWork)
            SchemaThread.IsBackground = True
            ErrorStatus = False
            SchemaThread.Start()
            While SchemaThread.IsAlive
                RaiseEvent Progress(Me, New EventArgs)
                Threading.Thread.Sleep(500)
            End While
            If ErrorStatus Then
                BaseViewModel.DisplayErrorMessage("Report Exception", "Failed to execute command while Reading Schema - " & m_ErrorContext.Message)
            End If

        Else
            ' With no command but a supplied data source, the schema info becomes an empty
            ' DataSet; with neither, nothing is set.
            If ReportDataSource IsNot Nothing Then
                dsReportSchemaInfo = New System.Data.DataSet
            End If
        End If
    End Sub
    Private Sub SchemaWorker_DoWork(ByVal dReportError As [Delegate])

    End Sub
    Private Sub BuildDefaultRelationShips()

    End Sub
    ''' <summary>
    ''' Flattens XML held in any column whose name ends in "XML" (case-sensitive) into string
    ''' columns named "xml_" plus the label. For example, &lt;r&gt;&lt;i&gt;&lt;label&gt;Due
    ''' Date&lt;/label&gt;&lt;value&gt;5&lt;/value&gt;&lt;/i&gt;&lt;/r&gt; sets column xml_Due_Date
    ''' to "5" in that row.
    ''' </summary>
    Private Sub ExpandXMLColumns()
        If TypeOf ReportDataSource Is DataSet Then
            For Each DT As DataTable In ReportDataSource.Tables
                ' Columns are collected before any row is processed, so the xml_ columns added
                ' below are never scanned themselves.
                Dim ColList As New List(Of DataColumn)
                For Each DC As DataColumn In DT.Columns
                    If DC.ColumnName.EndsWith("XML") Then
                        ColList.Add(DC)
                    End If
                Next
                If ColList.Count > 0 Then
                    For Each DR As DataRow In DT.Rows
                        For Each DC As DataColumn In ColList
                            ' DBNull and empty text are skipped; any other text must parse as XML,
                            ' or XElement.Parse throws and ReadDataAsync reports the failure
                            ' through its catch.
                            Dim ColText As String = If(IsDBNull(DR.Item(DC)), "", DR.Item(DC))
                            If ColText <> "" Then
                                Dim ParsedXML As XElement = XElement.Parse(ColText)
                                ' FirstNode and NextNode results are assigned to XElement
                                ' variables, so a text or comment node in these positions cannot
                                ' be converted and throws.
                                Dim nParentNode As XElement = ParsedXML.FirstNode
                                While Not nParentNode Is Nothing
                                    Dim ParentNodeItem As XElement = nParentNode.FirstNode
                                    Dim NodeItemName As String = ""
                                    Dim NodeItemValue As String = ""
                                    While Not ParentNodeItem Is Nothing
                                        Select Case ParentNodeItem.Name.LocalName
                                            Case "label"
                                                NodeItemName = ParentNodeItem.Value
                                                NodeItemName = NodeItemName.Replace(" ", "_")
                                            Case "value"
                                                NodeItemValue = ParentNodeItem.Value
                                        End Select
                                        ParentNodeItem = ParentNodeItem.NextNode
                                    End While
                                    ' Items with an empty value add nothing, and an item without a
                                    ' label writes to the column "xml_". Rows lacking an item keep
                                    ' DBNull in that column, and a later item with the same label
                                    ' overwrites the earlier value.
                                    If NodeItemValue <> "" Then
                                        If Not DT.Columns.Contains("xml_" & NodeItemName) Then
                                            DT.Columns.Add(New DataColumn("xml_" & NodeItemName, GetType(System.String)))
                                        End If
                                        DR.Item("xml_" & NodeItemName) = NodeItemValue
                                    End If
                                    nParentNode = nParentNode.NextNode
                                End While
                            End If
                        Next
                    Next
                End If
            Next
        End If

    End Sub

    Private m_RunTimeLocalFields As New System.Collections.Generic.Dictionary(Of String, Object)
    Private m_RunTimeLocalImages As New System.Collections.Generic.Dictionary(Of String, Byte())

    Private m_ErrorContext As ErrorContext

    ''' <summary>
    ''' Checks a folder's own files before descending and returns the first full path whose name
    ''' matches exactly (case-sensitive), or "" when the subtree has none.
    ''' </summary>
    Private Function FindFile(ByVal Dir As DirectoryInfo, ByVal FileNameToSearchFor As String) As String
        For Each F As FileInfo In Dir.GetFiles
            If F.Name = FileNameToSearchFor Then
                Return F.FullName
            End If
        Next
        For Each Subdir As DirectoryInfo In Dir.GetDirectories
            Dim Res As String = FindFile(Subdir, FileNameToSearchFor)
            If Res <> "" Then
                Return Res
            End If
        Next
        Return ""
    End Function


    ''' <summary>
    ''' Each call clears the previous data source first, so after a failure ReportDataSource is
    ''' Nothing.
    ''' </summary>
    Public Async Function ReadDataAsync() As Task(Of ServerReplyContext)
        ErrorStatus = False
        ReportDataSource = Nothing
        Try
            ' When the report was constructed with a data source there is no command, so this line
            ' throws and the catch returns a failed reply whose ErrorContext names ReadDataAsync.
            m_ReportSQLCommand.CommandTimeout = 300

            Dim SQLProxy As New Tortenix.DataProxy.SQLManagerProxy
            Dim SQLcommandmodel As New SQLCommandModel
            SQLcommandmodel.Commandtext = Me.m_ReportSQLCommand.CommandText
            SQLcommandmodel.CommandTimeout = Me.m_ReportSQLCommand.CommandTimeout
            SQLcommandmodel.isProceedure = (Me.m_ReportSQLCommand.CommandType = System.Data.CommandType.StoredProcedure)
            SQLcommandmodel.SQLParameterModels = getSqlParameters(m_ReportSQLCommand).ToList
            Dim ReportDataCreationReply = Await SQLProxy.ExecuteSelectQueryAsync(SQLcommandmodel)

            ' A failed reply is returned unchanged with ErrorStatus set, skipping the XML
            ' expansion.
            If ReportDataCreationReply.Success Then
                ReportDataSource = ReportDataCreationReply.ReplyObject
            Else
                ErrorStatus = True
                Return ReportDataCreationReply
            End If
            BuildDefaultRelationShips()
            ExpandXMLColumns()
            Return ReportDataCreationReply
        Catch ex As Exception
            ErrorStatus = True
            Dim NewReply As New ServerReplyContext
            NewReply.Success = False
            NewReply.ErrorContext = New ErrorContext(ex, "ReadDataAsync", "")
            Return NewReply

        End Try

    End Function

#End Region

#Region "Other"
#End Region

#End Region


End Class
