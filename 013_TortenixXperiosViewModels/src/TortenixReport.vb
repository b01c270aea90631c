' Loads a report definition (.rptx) into a memory or resource stream and fetches the report's
' data. When Bootstrapper.UseVisualStudioVersionReports is set, the definition is read from a file
' found under the source tree. Otherwise it comes from the calling assembly's embedded resources.
' Any failure shows an error and sets ErrorStatus. ReadDataAsync then runs ReportSQLCommand
' through the SQL manager proxy and stores the returned DataSet. It then relates the first table
' to each later table and turns XML columns into extra "xml_" columns, in that order.
Imports System.Text
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TortenixReport

    Private m_ErrorContext As ErrorContext

    Public Event Progress As ProgressEventHandler
    Public Delegate Sub ProgressEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Property ReportSQLCommand As New SQLCommandModel

    ''' <summary>
    ''' Counts only the rows of the first table, and gives 0 when the DataSet holds no tables.
    ''' </summary>
    Public ReadOnly Property RecordCount As Integer
        Get
            If Datasource.Tables.Count > 0 Then
                Return Datasource.Tables(0).Rows.Count
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Set to True by the constructor when the definition cannot be located or read, and reset to
    ''' False at the start of ReadDataAsync.
    ''' </summary>
    Public Property ErrorStatus As Boolean

    Public ReadOnly Property ReportDefinitionName As String
        Get
            Return m_ReportDefinitionName
        End Get
    End Property
    Private m_ReportDefinitionName As String
    Public ReadOnly Property ReportDefinitionStream As IO.Stream
        Get
            Return m_ReportDefinitionStream
        End Get
    End Property
    Private m_ReportDefinitionStream As IO.Stream
    Public ReadOnly Property RunTimeLocalFields As New Dictionary(Of String, Object)

    ''' <summary>
    ''' Images has to be a lookup table of cached images, because you can have the same
    ''' image linked to from every page of the report and even over many different reports
    ''' </summary>
    Public ReadOnly Property RunTimeLocalImages As New Dictionary(Of String, Byte())
    Public ReadOnly Property ReportSource As String
        Get
            Return m_ReportSource
        End Get
    End Property
    Private m_ReportSource As String
    Public ReadOnly Property DesignFileName As String
        Get
            Return m_DesignFileName
        End Get
    End Property
    Private m_DesignFileName As String = ""
    Public Property SuppressNoDataWarning As Boolean = False
    ''' <summary>
    ''' StringBuilder.Append(Object) uses the command object's ToString, so the text is whatever
    ''' SQLCommandModel.ToString produces. A missing command gives "".
    ''' </summary>
    Public ReadOnly Property SQLCmdText As String
        Get
            If ReportSQLCommand Is Nothing Then
                Return ""
            End If

            Dim result As New StringBuilder
            result.Append(ReportSQLCommand)
            Return result.ToString

        End Get
    End Property
    Public Property Datasource As DataSet

    ''' <summary>
    ''' Passes Nothing as the data source, so the data is expected to arrive later through
    ''' ReadDataAsync.
    ''' </summary>
    Public Sub New(ByVal CallingAssembly As System.Reflection.Assembly, ByVal ReportDefinitionName As String)
        Me.New(CallingAssembly, ReportDefinitionName, Nothing)
    End Sub

    Public Sub New(ByVal CallingAssembly As System.Reflection.Assembly, ByVal ReportDefinitionName As String, ByVal Datasource As DataSet)

        Me.Datasource = Datasource

        m_ReportDefinitionName = ReportDefinitionName

        ' Starts with an empty parameter list so callers can add parameters before ReadDataAsync
        ' runs.
        ReportSQLCommand.SQLParameterModels = New List(Of SQLParameterModel)

        ' This local shadows the DesignFileName property. It stays "" on the embedded path, so
        ' DesignFileName is "" for embedded reports.
        Dim DesignFileName As String = ""

        If Bootstrapper.UseVisualStudioVersionReports Then

            Dim Path = IO.Path.GetDirectoryName(CallingAssembly.Location).ToLower
            ' The path is lower-cased, so the search text must be lower case. Everything after the
            ' last "\tortenix.education" is cut off, and the proper-cased folder name is appended.
            Dim NewPath As String = Path.Substring(0, Path.LastIndexOf("\tortenix.education")) + "\Tortenix.Education"

            ' Searches the folder and all its subfolders for the exact file name.
            DesignFileName = FindFile(New IO.DirectoryInfo(NewPath), ReportDefinitionName + ".rptx")

            ' The stream stays Nothing and m_DesignFileName stays "" when the constructor returns
            ' here.
            If DesignFileName = "" Then
                BaseViewModel.DisplayErrorMessage("Report", "Problem reading the embedded Report file (" + ReportDefinitionName + ".rptx) - Standard Report not found", True)
                Me.ErrorStatus = True
                Return
            End If


            ' The whole file is copied into a byte array, so the MemoryStream no longer depends on
            ' the file once it is closed.
            Dim fs As New IO.FileStream(DesignFileName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim designatorContent(fs.Length - 1) As Byte

            fs.Read(designatorContent, 0, fs.Length)
            fs.Close()

            m_ReportDefinitionStream = New IO.MemoryStream(designatorContent)

            m_ReportSource = "Development Source"

        Else

            Try

                ' The resource name is the assembly's simple name, a dot, the definition name and
                ' ".rptx". For example, assembly "Reports" with definition "Invoice" gives
                ' "Reports.Invoice.rptx". A missing resource returns Nothing rather than throwing,
                ' which is why Nothing is checked again below.
                m_ReportDefinitionStream = CallingAssembly.GetManifestResourceStream(CallingAssembly.GetName.Name + "." + ReportDefinitionName + ".rptx")
                m_ReportSource = "Embedded"

            Catch ex As Exception

                Dim InnerException As String = ""

                ' InnerException can be Nothing, and calling ToString on it then throws. That is
                ' caught here, so the text stays "" and the message ends after the colon.
                Try
                    InnerException = ex.InnerException.ToString
                Catch ExReport As Exception

                End Try

                BaseViewModel.DisplayErrorMessage("Report", "Problem reading the embedded Report file " + CallingAssembly.GetName.Name + "." + ReportDefinitionName + ".rptx - Check Report exists and is embedded" & " - " & ex.Message & ":" & InnerException, True)
                Me.ErrorStatus = True
                Return
            End Try

            If m_ReportDefinitionStream Is Nothing Then
                BaseViewModel.DisplayErrorMessage("Report", "Problem reading the embedded Report file " + CallingAssembly.GetName.Name + "." + ReportDefinitionName + ".rptx - Check Report exists and is embedded", True)
                Me.ErrorStatus = True
                Return
            End If


        End If


        ' Reached only when a definition stream was obtained.
        m_DesignFileName = DesignFileName

    End Sub

    ''' <summary>
    ''' Links table 0 to every later table on string columns that share a name. Each column of table
    ''' 0 pairs with the first matching column in the other table. For example, Student(StudentID,
    ''' Name) and Marks(StudentID, Score), with string StudentID columns, give a relation
    ''' "Student_Marks" on StudentID. Passing False creates no unique or foreign-key constraints.
    ''' </summary>
    Private Sub BuildDefaultRelationShips()

        ' The upper bound Count-2 lets i+1 run over tables 1 to Count-1. With zero or one table
        ' the loop does not run.
        For i = 0 To Datasource.Tables.Count - 2
            Dim tableA As DataTable = Datasource.Tables(0)
            Dim tableB As DataTable = Datasource.Tables(i + 1)
            Dim findTheseFieldsA, findTheseFieldsB As New List(Of DataColumn)

            For Each column1 As DataColumn In tableA.Columns

                'Only do joins on string columns.
                If column1.DataType Is GetType(String) Then
                    For Each column2 As DataColumn In tableB.Columns

                        If column2.DataType Is GetType(String) AndAlso column1.ColumnName = column2.ColumnName Then
                            findTheseFieldsA.Add(column1)
                            findTheseFieldsB.Add(column2)
                            Exit For
                        End If

                    Next

                End If
            Next

            ' Tables with no shared string column get no relation.
            If findTheseFieldsA.Count = 0 Then Continue For

            ' DataRelation takes arrays. Both lists were filled in pairs, so index n in ArrayA
            ' matches index n in ArrayB.
            Dim ArrayA(0 To findTheseFieldsA.Count - 1) As DataColumn
            Dim ArrayB(0 To findTheseFieldsB.Count - 1) As DataColumn

            Dim counter As Integer = 0

            For Each fieldA As DataColumn In findTheseFieldsA
                ArrayA(counter) = fieldA
                counter += 1
            Next

            counter = 0

            For Each fieldB As DataColumn In findTheseFieldsB
                ArrayB(counter) = fieldB
                counter += 1
            Next

            Dim relation As New DataRelation(tableA.TableName + "_" + tableB.TableName, ArrayA, ArrayB, False)

            Datasource.Relations.Add(relation)

        Next

    End Sub

    ''' <summary>
    ''' For each column whose name ends with "XML" (case-sensitive), parses each non-empty cell.
    ''' Each child of the root is expected to hold "label" and "value" elements. For example,
    ''' &lt;r&gt;&lt;i&gt;&lt;label&gt;Home
    ''' Room&lt;/label&gt;&lt;value&gt;12&lt;/value&gt;&lt;/i&gt;&lt;/r&gt; sets a string column
    ''' "xml_Home_Room" to "12".
    ''' </summary>
    Private Sub ExpandXMLColumns()

        For Each table As DataTable In Datasource.Tables
            Dim xmlColumns As New List(Of DataColumn)

            For Each column As DataColumn In table.Columns
                If column.ColumnName.EndsWith("XML") Then xmlColumns.Add(column)
            Next

            If xmlColumns.Count > 0 Then
                For Each RowElement As DataRow In table.Rows
                    For Each checkThisColumn As DataColumn In xmlColumns
                        Dim XMLValue As String = If(IsDBNull(RowElement(checkThisColumn)), "", CStr(RowElement(checkThisColumn)))

                        If XMLValue <> "" Then
                            Try
                                Dim XMLRoot As XElement = XElement.Parse(XMLValue)
                                Dim xmlChild As XElement = XMLRoot.FirstNode
                                While Not xmlChild Is Nothing

                                    Dim xmlChildNode As XElement = xmlChild.FirstNode
                                    Dim Label As String = ""
                                    Dim Value As String = ""

                                    While Not xmlChildNode Is Nothing

                                        Select Case xmlChildNode.Name.LocalName
                                            Case "label"
                                                Label = xmlChildNode.Value
                                                ' Spaces become underscores so the label can form
                                                ' part of the column name.
                                                Label = Label.Replace(" ", "_")
                                            Case "value"
                                                Value = xmlChildNode.Value
                                        End Select

                                        xmlChildNode = xmlChildNode.NextNode

                                    End While

                                    ' Items with an empty value add no column and write nothing.
                                    If Value <> "" Then
                                        ' A column is added the first time a label appears, so
                                        ' rows processed earlier keep DBNull in it.
                                        If Not table.Columns.Contains("xml_" + Label) Then table.Columns.Add(New DataColumn("xml_" + Label, GetType(String)))
                                        RowElement("xml_" + Label) = Value
                                    End If


                                    xmlChild = xmlChild.NextNode
                                End While
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search: files in the current folder are checked before any subfolder, and the
    ''' first exact, case-sensitive name match wins. Returns "" when nothing matches.
    ''' </summary>
    Private Function FindFile(ByVal Dir As IO.DirectoryInfo, ByVal FileNameToSearchFor As String) As String

        For Each fInfo As IO.FileInfo In Dir.GetFiles
            If fInfo.Name = FileNameToSearchFor Then
                Return fInfo.FullName
            End If
        Next

        For Each di As IO.DirectoryInfo In Dir.GetDirectories
            Dim result As String = FindFile(di, FileNameToSearchFor)
            If result <> "" Then Return result
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Datasource is cleared before the query. A successful reply replaces it and builds relations
    ''' before expanding XML columns. The reply is returned either way, so callers must check
    ''' Success. The proxy is disposed when the Using block ends.
    ''' </summary>
    Public Async Function ReadDataAsync() As Task(Of ServerReplyContext)

        Me.ErrorStatus = False
        Me.Datasource = Nothing

        Using proxy As New DataProxy.SQLManagerProxy

            Dim dataset = Await proxy.ExecuteSelectQueryAsync(Me.ReportSQLCommand)
            If dataset.Success Then
                Me.Datasource = dataset.DataSet
                BuildDefaultRelationShips()
                ExpandXMLColumns()
            End If

            Return dataset
        End Using

    End Function
End Class
