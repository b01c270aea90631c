' Loads a report definition and the data behind it. The constructor takes the definition from a
' stored custom variation first. Failing that, it reads a file in the development tree when a
' debugger is attached, and otherwise a resource embedded in the calling assembly, recording which
' source was used. Data either comes from a caller-supplied object or is fetched through the held
' SqlCommand on a background thread, with Progress raised on the calling thread every half second
' until the worker ends. Schema info is read the same way on first request, and fetched DataSets
' get relations linking each table to the next on shared Guid columns.
Imports System.IO
Imports System.Data.SqlClient
Imports Tortenix.CoreV4

Public Class Report
    Private m_dsReportSchemaInfo As DataSet
    Private m_ReportDataSource As Object
    Private m_ReportSQLCommand As SqlCommand
    Private m_ReportDefinitionName As String
    Private m_ReportDefinition As System.IO.Stream
    ''' <summary>
    ''' Written by the worker threads and read by the caller once the polling loop ends; ReadData
    ''' and ReadSchemaInfo reset it to False before each run so an earlier failure does not raise a
    ''' new message.
    ''' </summary>
    Private m_ErrorStatus As Boolean = False
    Private m_ErrorException As Exception
    Private m_RunTimeLocalFields As New Dictionary(Of String, Object)
    Private m_RunTimeLocalImages As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' Holds "Customised", "Development Source" or "Embedded" depending on which constructor branch
    ''' supplied the definition; stays Nothing when the embedded lookup fails.
    ''' </summary>
    Private m_ReportSource As String
    Private m_DesignFileName As String = ""

    Private m_DataThread As System.Threading.Thread
    Private m_SuppressNoDataWarning As Boolean = False

    Public Event Progress(ByVal sender As Object, ByVal e As System.EventArgs)

    Public ReadOnly Property ReportSQLCommand As SqlCommand
        Get
            Return Me.m_ReportSQLCommand
        End Get
    End Property

    Public Property ReportDataSource As Object
        Get
            Return Me.m_ReportDataSource
        End Get
        Set( value As Object)
            Me.m_ReportDataSource = value
        End Set
    End Property


    Public ReadOnly Property dsReportSchemaInfo As Data.DataSet
        Get
            ' Loaded on first access. With neither a command nor a data source, ReadSchemaInfo
            ' leaves the field Nothing, so Nothing is returned and the read is tried again on the
            ' next access.
            If Me.m_dsReportSchemaInfo Is Nothing Then
                ReadSchemaInfo()
            End If
            Return Me.m_dsReportSchemaInfo
        End Get
    End Property

    Public Property ErrorStatus() As Boolean
        Get
            Return m_ErrorStatus
        End Get
        Set(ByVal value As Boolean)
            m_ErrorStatus = value
        End Set
    End Property


    Public ReadOnly Property ReportDefinitionName() As String
        Get
            Return m_ReportDefinitionName
        End Get
    End Property
    Public ReadOnly Property ReportDefinition() As System.IO.Stream
        Get
            Return m_ReportDefinition
        End Get
    End Property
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

    Public ReadOnly Property ReportSource() As String
        Get
            Return m_ReportSource
        End Get
    End Property

    Public ReadOnly Property DesignFileName() As String
        Get
            Return m_DesignFileName
        End Get
    End Property
    Public ReadOnly Property DataThread() As System.Threading.Thread
        Get
            Return m_DataThread
        End Get
    End Property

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
            If Me.ReportSQLCommand Is Nothing Then Return ""
            Dim SQLCmd As New System.Text.StringBuilder
            If Me.ReportSQLCommand.CommandType = CommandType.StoredProcedure Then SQLCmd.Append("exec ")
            SQLCmd.Append(Me.ReportSQLCommand.CommandText)
            ' Parameters.Count is used as a Boolean, so any nonzero count adds the space and the
            ' parameter list.
            If Me.ReportSQLCommand.Parameters.Count Then
                SQLCmd.Append(" ")
                Dim PrmCount As Integer = 0
                For Each Prm As SqlClient.SqlParameter In Me.ReportSQLCommand.Parameters
                    PrmCount += 1
                    SQLCmd.Append(Prm.ParameterName)
                    SQLCmd.Append("=")
                    Select Case Prm.DbType
                        Case System.Data.DbType.Guid, System.Data.DbType.String, Data.DbType.Time, Data.DbType.AnsiString, Data.DbType.AnsiStringFixedLength, Data.DbType.StringFixedLength
                            SQLCmd.Append("'")
                            SQLCmd.Append(Prm.Value)
                            SQLCmd.Append("'")
                        Case System.Data.DbType.Date, System.Data.DbType.DateTime
                            SQLCmd.Append("'")
                            SQLCmd.Append(Format(Prm.Value, "dd-MMM-yy HH:mm"))
                            SQLCmd.Append("'")
                        Case Else
                            SQLCmd.Append(Prm.Value)
                    End Select
                    ' PrmCount puts a comma after every parameter except the last.
                    If PrmCount < Me.ReportSQLCommand.Parameters.Count Then SQLCmd.Append(",")
                Next
            End If
            Return SQLCmd.ToString
        End Get
    End Property

    Public Sub New(ByVal CallingAssembly As System.Reflection.Assembly, ByVal ReportDefinitionName As String)
        Me.New(CallingAssembly, ReportDefinitionName, "", Nothing)
    End Sub
    Public Sub New(ByVal CallingAssembly As System.Reflection.Assembly, ByVal ReportDefinitionName As String, ByVal VariationName As String)
        Me.New(CallingAssembly, ReportDefinitionName, VariationName, Nothing)
    End Sub

    Public Sub New(ByVal CallingAssembly As System.Reflection.Assembly, ByVal ReportDefinitionName As String, ByVal VariationName As String, ByVal Datasource As Object)
        ' A SqlCommand is created only when no data source is given; in a new instance
        ' m_ReportSQLCommand is always Nothing here, so the test rests on Datasource alone.
        If Datasource Is Nothing AndAlso Me.m_ReportSQLCommand Is Nothing Then Me.m_ReportSQLCommand = New SqlCommand
        Me.m_ReportDataSource = Datasource
        Me.m_ReportDefinitionName = ReportDefinitionName
        Using Documentmanager As New Tortenix.CoreV4.DocumentManager(CoreV4.Common.ConnectionKey)
            ' A stored custom definition for this name and variation takes precedence over the
            ' development and embedded sources below.
            Dim CustomDef As Byte() = Documentmanager.GetDefinitionByNameAndVariation(ReportDefinitionName & ".rptx", VariationName)
            If Not CustomDef Is Nothing Then
                ' The bytes are copied into a MemoryStream and rewound to position 0 so readers of
                ' ReportDefinition start at the beginning.
                Dim stream As System.IO.Stream = New IO.MemoryStream
                stream.Write(CustomDef, 0, CustomDef.Length)
                stream.Position = 0
                m_ReportDefinition = stream
                m_ReportSource = "Customised"
            End If
            If Me.m_ReportDefinition Is Nothing Then
                If System.Diagnostics.Debugger.IsAttached Then
                    Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
                    Dim ReportLocation As String = IO.Path.GetDirectoryName(assem.Location).ToLower
                    ' The executing assembly's folder is cut at the last "\tortenix" and
                    ' "\Tortenix.Dashboard\Education" is appended. For example,
                    ' "c:\src\tortenix\app\bin" becomes "c:\src\Tortenix.Dashboard\Education". If
                    ' the folder has no "\tortenix", Mid gets a negative length and throws.
                    Dim BaseSource As String = Mid(ReportLocation, 1, ReportLocation.LastIndexOf("\tortenix")) & "\Tortenix.Dashboard\Education"
                    Dim DEVREPORT As String = CoreFunctions.FindFile(New IO.DirectoryInfo(BaseSource), ReportDefinitionName & ".rptx")
                    Dim DevFile As New FileStream(DEVREPORT, FileMode.Open, FileAccess.Read)
                    ' The whole file is read into a buffer sized to its length, and the file is
                    ' closed before the bytes are wrapped in a MemoryStream.
                    Dim SourceBytes(DevFile.Length - 1) As Byte
                    DevFile.Read(SourceBytes, 0, DevFile.Length)
                    DevFile.Close()
                    m_ReportDefinition = New System.IO.MemoryStream(SourceBytes)
                    m_ReportSource = "Development Source"
                Else
                    Try
                        ' The resource name is the calling assembly's short name, a dot, the
                        ' report name and ".rptx"; for assembly Sales and report Invoice that is
                        ' "Sales.Invoice.rptx".
                        Me.m_ReportDefinition = CallingAssembly.GetManifestResourceStream(CallingAssembly.GetName.Name & "." & ReportDefinitionName & ".rptx")
                        m_ReportSource = "Embedded"
                    Catch ex As Exception
                        Dim AddedInfo As String = ""
                        ' InnerException may be Nothing; the empty Catch swallows the resulting
                        ' error and leaves AddedInfo empty.
                        Try
                            AddedInfo = ex.InnerException.ToString
                        Catch

                        End Try
                        CoreFunctions.ShowErrorMessage("Problem reading the embedded Report file " & CallingAssembly.GetName.Name & "." & ReportDefinitionName & ".rptx" & " - Check Report exists and is embedded" & " - " & ex.Message & ":" & AddedInfo, "Report")
                        ErrorStatus = True
                        ' Exit Sub inside the Using still disposes the DocumentManager; the
                        ' instance is left with ErrorStatus True and no definition.
                        Exit Sub
                    End Try

                    ' GetManifestResourceStream returns Nothing rather than throwing when no
                    ' resource has that name, so a missing resource is caught here and not by the
                    ' Catch above.
                    If Me.m_ReportDefinition Is Nothing Then
                        CoreFunctions.ShowErrorMessage("Problem reading the embedded Report file " & CallingAssembly.GetName.Name & "." & ReportDefinitionName & ".rptx" & " - Check Report exists and is embedded", "Report")
                        ErrorStatus = True
                        Exit Sub
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Clearing the command switches the report to the supplied data: ReadData then does nothing
    ''' and ReadSchemaInfo produces an empty DataSet.
    ''' </summary>
    Public Sub SetDataSource(ByVal DataSource As Object)
        Me.ReportDataSource = DataSource
        Me.m_ReportSQLCommand = Nothing
    End Sub

    ''' <summary>
    ''' Runs the query on a background thread and blocks the caller until it finishes, raising
    ''' Progress on the caller's thread every 500 ms. Without a command it does nothing and leaves
    ''' the current data source in place.
    ''' </summary>
    Public Sub ReadData()
        If Not Me.m_ReportSQLCommand Is Nothing Then
            Me.m_DataThread = New System.Threading.Thread(AddressOf Me.DataWorker_DoWork)
            Me.DataThread.IsBackground = True

            m_ErrorStatus = False

            Me.DataThread.Start()

            While Me.DataThread.IsAlive
                RaiseEvent Progress(Me, New System.EventArgs)
                System.Threading.Thread.Sleep(500)
            End While

            If Me.m_ErrorStatus = True Then
                CoreFunctions.ShowErrorMessage("Failed to execute command while Reading Data - " & Me.m_ErrorException.Message, "Report Exception")
            End If
        End If
    End Sub

    Public Sub ReadSchemaInfo()
        If Not Me.m_ReportSQLCommand Is Nothing Then
            ' Start is called without an argument, so SchemaWorker_DoWork receives Nothing for
            ' dReportError and failures are reported only through ErrorStatus and the message
            ' below.
            Dim SchemaThread As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.SchemaWorker_DoWork)
            SchemaThread.IsBackground = True

            m_ErrorStatus = False

            SchemaThread.Start()

            While SchemaThread.IsAlive
                RaiseEvent Progress(Me, New System.EventArgs)
                System.Threading.Thread.Sleep(500)
            End While

            If m_ErrorStatus Then
                CoreFunctions.ShowErrorMessage("Failed to execute command while Reading Schema - " & Me.m_ErrorException.Message, "Report Exception")
            End If
        Else
            ' Without a command there is no query to describe; a supplied data source gets an
            ' empty DataSet as its schema info.
            If Me.ReportDataSource IsNot Nothing Then Me.m_dsReportSchemaInfo = New DataSet
        End If
    End Sub

    Private Sub DataWorker_DoWork()
        Try
            ' The data source is replaced with an empty DataSet before the query runs, so if the
            ' query throws, the report keeps that empty set rather than the old data.
            Me.ReportDataSource = New Data.DataSet
            ' CommandTimeout is in seconds, so the query may run for up to 3000 seconds (50
            ' minutes).
            Me.ReportSQLCommand.CommandTimeout = 3000
            Dim SQLMan As New SQLManager(CoreV4.Common.ConnectionKey)
            Dim ErrMsg As String = ""
            Me.ReportDataSource = SQLMan.ExecuteSelectQuery(Me.ReportSQLCommand, ErrMsg)
            BuildDefaultRelationShips(Me.ReportDataSource)
        Catch ex As Exception
            m_ErrorStatus = True
            m_ErrorException = ex
        End Try
    End Sub


    Private Sub SchemaWorker_DoWork(dReportError As [Delegate])
        ' Set before the Try so a failure leaves an empty DataSet rather than Nothing, which stops
        ' dsReportSchemaInfo from re-reading on every access.
        m_dsReportSchemaInfo = New System.Data.DataSet
        Try
            Dim SQLMan As New SQLManager(CoreV4.Common.ConnectionKey)
            Dim ErrMsg As String = ""
            ' TotalTables is the table count of a data source that is already a DataSet, and
            ' Nothing otherwise; it is passed on to GetQuerySchemaInfo.
            Dim TotalTables? As Integer = Nothing
            If Not Me.ReportDataSource Is Nothing AndAlso TypeOf Me.ReportDataSource Is System.Data.DataSet Then
                TotalTables = CType(Me.ReportDataSource, System.Data.DataSet).Tables.Count
            End If
            m_dsReportSchemaInfo = SQLMan.GetQuerySchemaInfo(Me.ReportSQLCommand, TotalTables, ErrMsg)
        Catch ex As Exception
            m_ErrorStatus = True
            m_ErrorException = ex
            If dReportError IsNot Nothing Then dReportError.DynamicInvoke(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Links each table only to the next one: with tables 0, 1 and 2 it tries 0 to 1 and 1 to 2,
    ''' never 0 to 2. With fewer than two tables the loop bound is negative and nothing is added.
    ''' Because ds is an Object, Tables and Relations are reached by late binding.
    ''' </summary>
    Private Sub BuildDefaultRelationShips(ds As Object)
        If (TypeOf (ds) Is DataSet) Then

            For i As Integer = 0 To (ds.Tables.Count - 2)
                Dim parentTable As DataTable = CType(ds.Tables(i), DataTable)
                Dim childTable As DataTable = CType(ds.Tables(i + 1), DataTable)

                Dim potentialKeysParent As New List(Of DataColumn)
                Dim potentialKeysChild As New List(Of DataColumn)

                ' Each parent Guid column is paired with the first child Guid column of the same
                ' name. For Orders(OrderId, CustomerId) and Lines(LineId, OrderId), all Guid, only
                ' OrderId is paired.
                For Each col As DataColumn In parentTable.Columns
                    If col.DataType Is GetType(Guid) Then
                        For Each colb As DataColumn In childTable.Columns
                            If colb.DataType Is GetType(Guid) Then
                                If col.ColumnName = colb.ColumnName Then
                                    potentialKeysParent.Add(col)
                                    potentialKeysChild.Add(colb)
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
                If potentialKeysParent.Count Then

                    Dim pKey(potentialKeysParent.Count - 1) As DataColumn
                    Dim cKey(potentialKeysChild.Count - 1) As DataColumn

                    Dim indx As Integer = 0
                    For Each Col As DataColumn In potentialKeysParent
                        pKey(indx) = Col
                        indx += 1
                    Next

                    indx = 0
                    For Each Col As DataColumn In potentialKeysChild
                        cKey(indx) = Col
                        indx += 1
                    Next


                    ' The relation is named parent_child, for example "Orders_Lines". Because
                    ' createConstraints is False, no unique or foreign-key constraint is added and
                    ' child rows without a matching parent are allowed.
                    Dim relation As DataRelation = New DataRelation(parentTable.TableName & "_" & childTable.TableName, pKey, cKey, False)
                    ds.Relations.Add(relation)

                End If
            Next
        End If
    End Sub

End Class
