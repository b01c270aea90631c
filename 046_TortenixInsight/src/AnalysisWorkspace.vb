' Hosts a tab control in which each tab holds one AnalysisDataCollection, and keeps every
' collection in AnalysisDataCollections under its Guid key. Collections are opened from an
' in-memory data set, from a title and SQL, or from a workspace XML file. From an open collection
' the user can derive summary, filtered, pivot and cross-reference datasets, each opened in a new
' tab or rebuilt in place and tied to its source. After a data read, PostDataReadOperations
' refills every derived table from its source grid and re-applies sort, grouping and column
' layout. Saving writes the connection, the SQL and each tab's layout; loading registers every
' saved collection, opens only the primary one and lets the post-read pass build the rest, with
' DeSerialisingAWorkspace choosing between recording and restoring layouts.
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class AnalysisWorkspace

#Region " Events "
    Public Event Progress(ByVal RecordNo As Integer, ByVal TotalRecords As Integer)
    ''' <summary>
    ''' Raised when the workspace tab changes and also when a hosted collection reports its own
    ''' change, which is relayed, so a host can listen in one place.
    ''' </summary>
    Public Delegate Sub TabTypeChangedEventHandler(ByVal NewTabType As AnalysisBase.TabType)
    Public Event TabTypeChanged As TabTypeChangedEventHandler
    ''' <summary>
    ''' Raised by tcAnalysis_MouseClick when a click on the tab strip falls inside a tab header
    ''' whose text is not "Data"; the original mouse arguments are passed on.
    ''' </summary>
    Public Delegate Sub MouseClickedEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseClicked As MouseClickedEventHandler

#End Region

#Region " Properties "
    ''' <summary>
    ''' Passed to OpenDataSource as the connection type; a CoreDynamic type makes Open(collection)
    ''' run the post-read pass itself. Loading a workspace file replaces it with the connection read
    ''' from the file.
    ''' </summary>
    Friend Property Connection() As Connector.Connection
    ''' <summary>
    ''' Workspace-level SQL: written as the Text attribute of a SQL element when not empty, and on
    ''' load copied into the primary collection's SQL box, which is then enabled.
    ''' </summary>
    Friend Property SQL() As String
    ''' <summary>
    ''' Key of the top-level collection: set when a collection is opened without a source, saved as
    ''' a root attribute, and used on load to pick the one collection that is opened directly.
    ''' </summary>
    Friend Property PrimaryDataCollectionKey() As Guid
    Friend Property ExtendedProperties() As Dictionary(Of String, Object)
    ''' <summary>
    ''' Every collection this workspace knows, keyed by its Key, derived ones included; the
    ''' post-read pass walks all of them, and file loading resolves SourceKey attributes against it.
    ''' </summary>
    Friend Property AnalysisDataCollections() As Dictionary(Of Guid, AnalysisDataCollection)
    Private Property IncludesACount() As Boolean
    ''' <summary>
    ''' Empty until a workspace file is opened or saved; SaveWorkspace prompts for a name only while
    ''' it is empty, and Open(Filename) sets it before reading, so it stays set even when that load
    ''' fails.
    ''' </summary>
    Private Property WorkspaceFileName() As String
    ''' <summary>
    ''' True from Open(Filename) until the end of PostDataReadOperations. It decides whether the
    ''' post-read pass records the current grid columns or applies those read from the file. A failed
    ''' load in Open(Filename) also clears it.
    ''' </summary>
    Private DeSerialisingAWorkspace As Boolean = False
#End Region

#Region " Constructor "
    ''' <summary>
    ''' InitializeComponent has to run before anything touches tcWorkspace; the dictionary is
    ''' created here because the Open overloads add to it or read it.
    ''' </summary>
    Public Sub New(ByVal Connection As Connector.Connection)

        MyBase.New()
        InitializeComponent()

        Me.Connection = Connection
        AnalysisDataCollections = New Dictionary(Of Guid, AnalysisDataCollection)

    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Opens a collection over an in-memory data set. The new collection is handed down already
    ''' built, so the ByRef overload skips its Nothing branch: on this path the collection is not
    ''' added to AnalysisDataCollections and its DataRead event is not hooked.
    ''' </summary>
    Friend Function Open(ByVal SourceAnalysisDataCollection As AnalysisDataCollection, _
                         ByVal Title As String, _
                         ByVal Datasource As System.Data.DataSet, _
                         ByVal dsSchemaInfo As System.Data.DataSet, _
                         Optional ByVal SQL As String = "") As AnalysisDataCollection

        Dim AnalysisDataCollection As AnalysisDataCollection
        AnalysisDataCollection = New AnalysisDataCollection(Me)

        Open( _
            AnalysisDataCollection, _
            SourceAnalysisDataCollection, _
            Title, _
            Datasource, _
            dsSchemaInfo, _
            SQL)


        ' Only a collection with no source becomes primary; the ByRef call sets the variable to
        ' Nothing when opening fails, which the second test covers.
        If SourceAnalysisDataCollection Is Nothing AndAlso AnalysisDataCollection IsNot Nothing Then PrimaryDataCollectionKey = AnalysisDataCollection.Key

        Return AnalysisDataCollection

    End Function

    ''' <summary>
    ''' Opens or rebuilds a collection over a given data set. Given Nothing, it creates a
    ''' collection, registers it under its Key and hooks DataRead; given an existing collection, as
    ''' when a derived dataset is rebuilt, it reuses it. On success the collection is docked into a
    ''' newly added tab; on failure the caller's variable is set to Nothing.
    ''' </summary>
    Friend Function Open(ByRef AnalysisDataCollection As AnalysisDataCollection, _
                         ByVal SourceAnalysisDataCollection As AnalysisDataCollection, _
                         ByVal Title As String, _
                         ByVal Datasource As System.Data.DataSet, _
                         ByVal dsSchemaInfo As System.Data.DataSet, _
                         Optional ByVal SQL As String = "") As AnalysisDataCollection


        If AnalysisDataCollection Is Nothing Then
            AnalysisDataCollection = New AnalysisDataCollection(Me)

            ' A second collection with the same Key would make Dictionary.Add throw.
            AnalysisDataCollections.Add(AnalysisDataCollection.Key, AnalysisDataCollection)

            AddHandler AnalysisDataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead

        End If


        ' OpenDataSource reports success as a Boolean; nothing below runs unless it is True, so a
        ' failed open adds no tab.
        If AnalysisDataCollection.OpenDataSource(SourceAnalysisDataCollection, Datasource, Title, dsSchemaInfo, Connection.ConnectionType) Then

            AnalysisDataCollection.txtSQL.Text = SQL
            ' The SQL box is filled even with an empty string, but SQL is enabled only for a
            ' non-empty statement.
            If SQL <> "" Then
                AnalysisDataCollection.EnableSQL = True
            End If

            Dim ultratab As New Infragistics.Win.UltraWinTabControl.UltraTab
            Dim tabpage As New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
            ' BeginInit and SuspendLayout are paired with ResumeLayout and EndInit below so the
            ' tab control lays out once, after the page, the tab and the hosted control are all in
            ' place.
            Me.tcWorkspace.BeginInit()
            Me.tcWorkspace.SuspendLayout()
            Me.tcWorkspace.Controls.Add(tabpage)
            ultratab.TabPage = tabpage
            ultratab.Text = Title

            Me.tcWorkspace.Tabs.Add(ultratab)
            ultratab.Selected = True
            ' Filling the page keeps the collection sized with its tab.
            AnalysisDataCollection.Dock = DockStyle.Fill
            tabpage.Controls.Add(AnalysisDataCollection)
            Me.tcWorkspace.ResumeLayout()
            Me.tcWorkspace.EndInit()

            ' The relay handler is attached only after a successful open, so a failed open
            ' forwards no tab-type changes.
            AddHandler AnalysisDataCollection.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
        Else
            ' On failure the caller gets Nothing back through the ByRef parameter; a collection
            ' registered above stays in AnalysisDataCollections.
            AnalysisDataCollection = Nothing
        End If

        Return AnalysisDataCollection

    End Function

    ''' <summary>
    ''' Opens a new top-level collection that reads its own data by SQL. It is registered before
    ''' opening, so the post-read pass, which walks AnalysisDataCollections, includes it; it becomes
    ''' primary only when opening succeeds.
    ''' </summary>
    Friend Function Open(ByVal Title As String, _
                         ByVal SQL As String) As AnalysisDataCollection

        Dim AnalysisDataCollection As AnalysisDataCollection
        AnalysisDataCollection = New AnalysisDataCollection(Me)
        AnalysisDataCollection.Name = Title
        AnalysisDataCollection.txtSQL.Text = SQL
        If SQL <> "" Then
            AnalysisDataCollection.EnableSQL = True
        End If
        AnalysisDataCollections.Add(AnalysisDataCollection.Key, AnalysisDataCollection)

        ' Passed ByRef: a failed open sets the local to Nothing, so the caller receives Nothing
        ' and PrimaryDataCollectionKey is left as it was.
        Me.Open(AnalysisDataCollection)

        If AnalysisDataCollection IsNot Nothing Then PrimaryDataCollectionKey = AnalysisDataCollection.Key

        Return AnalysisDataCollection

    End Function

    ''' <summary>
    ''' Opens a collection that is already configured and registered, from Open(Title, SQL) or a
    ''' workspace file, by letting it read its own data source, then hosts it in a new tab titled
    ''' with its Name. For CoreDynamic connections the post-read pass runs here with the open
    ''' result; for other connection types it runs only through the DataRead handler hooked first.
    ''' </summary>
    Friend Function Open(ByRef AnalysisDataCollection As AnalysisDataCollection) As AnalysisDataCollection

        ' Hooked before OpenDataSource so a DataRead raised while opening reaches
        ' PostDataReadOperations.
        AddHandler AnalysisDataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead

        If AnalysisDataCollection.OpenDataSource Then


            AnalysisDataCollection.Dock = DockStyle.Fill

            Dim ultratab As New Infragistics.Win.UltraWinTabControl.UltraTab
            Dim tabpage As New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
            Me.tcWorkspace.BeginInit()
            Me.tcWorkspace.SuspendLayout()
            Me.tcWorkspace.Controls.Add(tabpage)
            ultratab.TabPage = tabpage
            ultratab.Text = AnalysisDataCollection.Name

            Me.tcWorkspace.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {ultratab})
            ultratab.Selected = True
            tabpage.Controls.Add(AnalysisDataCollection)


            Me.tcWorkspace.ResumeLayout()
            Me.tcWorkspace.EndInit()

            AddHandler AnalysisDataCollection.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged

            ' A CoreDynamic open runs the post-read pass on success and failure alike, so the
            ' status bar and DeSerialisingAWorkspace are reset either way.
            If Connection.ConnectionType = Connector.Connection.ConnectionTypeEnum.CoreDynamic Then
                PostDataReadOperations(True)
            End If

        Else

            If Connection.ConnectionType = Connector.Connection.ConnectionTypeEnum.CoreDynamic Then
                PostDataReadOperations(False)
            End If

            ' The caller's variable becomes Nothing; the collection itself stays in
            ' AnalysisDataCollections.
            AnalysisDataCollection = Nothing

        End If

        Return AnalysisDataCollection

    End Function

    ''' <summary>
    ''' Loads a workspace file and returns its primary collection, or Nothing after showing the
    ''' error. Any exception removes the collections this load added, found by comparing against the
    ''' keys present beforehand, and clears DeSerialisingAWorkspace, so a later data read records
    ''' layouts again.
    ''' </summary>
    Friend Function Open(ByVal Filename As String) As AnalysisDataCollection

        Dim WorkspaceFile As New System.IO.FileInfo(Filename)

        WorkspaceFileName = Filename

        ' Fragment conformance, plus skipping whitespace and comments, leaves the depth-based
        ' loops in the DeSerialise methods seeing only elements and end tags.
        Dim Settings As New Xml.XmlReaderSettings
        Settings.ConformanceLevel = Xml.ConformanceLevel.Fragment
        Settings.IgnoreWhitespace = True
        Settings.IgnoreComments = True

        ' Snapshot of the keys present before loading, copied into a List so it is unaffected as
        ' the dictionary grows.
        Dim ExistingKeys As New List(Of Guid)(AnalysisDataCollections.Keys)
        Dim Stream As IO.FileStream = Nothing
        Dim reader As Xml.XmlReader = Nothing
        Try
            Stream = New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)
            reader = Xml.XmlReader.Create(Stream, Settings)

            ' Moves to the root Workspace element, whose attributes DeSerialiseWorkspace reads
            ' first.
            reader.MoveToContent()
            ' Set before any collection is read so the post-read pass applies the saved layouts
            ' instead of replacing them with the current grid columns.
            DeSerialisingAWorkspace = True
            Dim AnalysisDataCollection As AnalysisDataCollection

            AnalysisDataCollection = DeSerialiseWorkspace(reader)

            reader.Close()
            Stream.Close()

            Return AnalysisDataCollection
        Catch ex As Exception
            DeSerialisingAWorkspace = False
            ' Iterates a copy of the keys because Remove cannot run while the dictionary itself is
            ' being enumerated.
            For Each Key As Guid In New List(Of Guid)(AnalysisDataCollections.Keys)
                If Not ExistingKeys.Contains(Key) Then AnalysisDataCollections.Remove(Key)
            Next
            CoreFunctions.ShowErrorMessage(ex.Message, "Open Workspace")
            Return Nothing
        Finally
            ' Close runs here as well as in the Try block so the file is released when reading
            ' throws.
            If reader IsNot Nothing Then reader.Close()
            If Stream IsNot Nothing Then Stream.Close()
        End Try

    End Function

    ''' <summary>
    ''' Shows the pivot wizard for a source collection; when the user finishes, its Completed event
    ''' calls frmPivotWizard_Completed with the chosen columns. Nothing as the first argument asks
    ''' for a new tab, while an existing collection is rebuilt.
    ''' </summary>
    Friend Sub CrossPivotDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, _
                            ByVal SourceAnalysisDataCollection As AnalysisDataCollection)

        Dim WhereClauseWizard As New frmPivotWizard
        AddHandler WhereClauseWizard.Completed, AddressOf frmPivotWizard_Completed
        WhereClauseWizard.NewDataset(AnalysisDataCollection, SourceAnalysisDataCollection)

    End Sub

    ''' <summary>
    ''' Same pattern for the cross-reference wizard, whose Completed event calls
    ''' frmCrossReferenceWizard_Completed with the key columns and match filters.
    ''' </summary>
    Friend Sub CrossReferenceDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, _
                            ByVal SourceAnalysisDataCollection As AnalysisDataCollection)

        Dim WhereClauseWizard As New frmCrossReferenceWizard
        AddHandler WhereClauseWizard.Completed, AddressOf frmCrossReferenceWizard_Completed
        WhereClauseWizard.NewDataset(AnalysisDataCollection, SourceAnalysisDataCollection)

    End Sub

    ''' <summary>
    ''' Builds a dataset of one row per lowest-level group of the source grid: its group-by
    ''' columns, the number of rows in the group and each band summary (SumOfAmount and so on).
    ''' With AnalysisDataCollection Nothing a new collection is opened; otherwise it is rebuilt.
    ''' </summary>
    Friend Sub CreateSummaryDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, _
                                    ByVal SourceAnalysisDataCollection As AnalysisDataCollection)

        ' Only band 0, the top level of the source grid, is read.
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0)
        Dim GroupByColumns As New List(Of Infragistics.Win.UltraWinGrid.UltraGridColumn)
        ' SortedColumns holds the group-by columns in grouping order, so the output starts with
        ' them in that order, e.g. Region then Product.
        For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.SortedColumns
            If Column.IsGroupByColumn Then GroupByColumns.Add(Column)
        Next
        ' Without grouping there are no groups to summarise, so the user is told and neither a new
        ' tab nor a rebuild happens.
        If GroupByColumns.Count = 0 Then
            CoreFunctions.ShowMessage("Please group the data by one or more columns before creating a summary dataset", "Create Summary Dataset")
            Exit Sub
        End If

        Dim NewTableName As String = DerivedTableName(AnalysisDataCollection, SourceAnalysisDataCollection)
        Dim AnalysisDatatable As New Data.DataTable(NewTableName)
        Dim SchemaDataSet As Data.DataSet = NewSchemaDataSet(NewTableName)
        Dim SourceTable As Data.DataTable = SourceAnalysisDataCollection.DataSource.Tables(0)

        For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In GroupByColumns
            ' Group-by columns keep the source table's data type; GetGroupRow fills them from the
            ' first data row of each group.
            AddDerivedColumn(AnalysisDatatable, SchemaDataSet.Tables(0), Column.Key, SourceTable.Columns(Column.Key).DataType, "Original")
        Next
        ' RecordCount is tagged Count, so GetGroupRow writes the group's child-row count into it.
        AddDerivedColumn(AnalysisDatatable, SchemaDataSet.Tables(0), "RecordCount", GetType(Integer), "Count")
        For Each Summary As Infragistics.Win.UltraWinGrid.SummarySettings In Band.Summaries
            Dim Prefix As String
            ' The prefix must match the one GetGroupRow builds for the same summary type, because
            ' that method writes values by this exact name; a Sum over Amount gives SumOfAmount.
            Select Case Summary.SummaryType
                Case Infragistics.Win.UltraWinGrid.SummaryType.Average : Prefix = "AveOf"
                Case Infragistics.Win.UltraWinGrid.SummaryType.Count : Prefix = "CountOf"
                Case Infragistics.Win.UltraWinGrid.SummaryType.Maximum : Prefix = "MaxOf"
                Case Infragistics.Win.UltraWinGrid.SummaryType.Minimum : Prefix = "MinOf"
                Case Infragistics.Win.UltraWinGrid.SummaryType.Sum : Prefix = "SumOf"
                Case Else : Prefix = Summary.SummaryType.ToString
            End Select
            ' Two summaries of the same type on one column share a name; the Contains check keeps
            ' the second from making Columns.Add throw. These columns are typed Object because a
            ' summary's value type is not fixed.
            If Not AnalysisDatatable.Columns.Contains(Prefix & Summary.SourceColumn.Key) Then
                AddDerivedColumn(AnalysisDatatable, SchemaDataSet.Tables(0), Prefix & Summary.SourceColumn.Key, GetType(Object), "Summary")
            End If
        Next

        ' Example: with the grid grouped by Region then Product and a Sum on Amount, each
        ' Region/Product pair yields one row holding Region, Product, RecordCount and SumOfAmount.
        GetGroupRow(Band.Layout.Rows, AnalysisDatatable)

        ' A Nothing AnalysisDataCollection here opens a new tab; an existing one is refilled under
        ' its own name.
        OpenDerivedDataset(AnalysisDataCollection, SourceAnalysisDataCollection, NewTableName, AnalysisDatatable, SchemaDataSet, AnalysisDataCollection.enumDerivedType.Summary)

    End Sub

    ''' <summary>
    ''' Builds a dataset of the source grid's visible columns and the rows its filters let through
    ''' (one row per lowest-level group when the grid is grouped).
    ''' </summary>
    Friend Sub CreateNewDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, _
                                ByVal SourceAnalysisDataCollection As AnalysisDataCollection)

        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0)
        Dim NewTableName As String = DerivedTableName(AnalysisDataCollection, SourceAnalysisDataCollection)
        Dim AnalysisDatatable As New Data.DataTable(NewTableName)
        Dim SchemaDataSet As Data.DataSet = NewSchemaDataSet(NewTableName)
        Dim SourceTable As Data.DataTable = SourceAnalysisDataCollection.DataSource.Tables(0)

        For Each Column As Data.DataColumn In SourceTable.Columns
            ' Columns come in the source table's order, not the grid's, and only those the grid
            ' shows; a column absent from band 0 or hidden there is left out.
            If Band.Columns.Exists(Column.ColumnName) AndAlso Band.Columns(Column.ColumnName).Hidden = False Then
                AddDerivedColumn(AnalysisDatatable, SchemaDataSet.Tables(0), Column.ColumnName, Column.DataType, "Original")
            End If
        Next

        ' Any group-by column among the sorted ones switches the output to one row per
        ' lowest-level group.
        Dim Grouped As Boolean = False
        For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.SortedColumns
            If Column.IsGroupByColumn Then Grouped = True
        Next

        If Grouped Then
            GetGroupRow(Band.Layout.Rows, AnalysisDatatable)
        Else
            ' GetFilteredInNonGroupByRows yields data rows that pass the grid's filters; rows
            ' hidden by other means are skipped as well.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Band.Layout.Rows.GetFilteredInNonGroupByRows
                If row.Hidden = True Then Continue For
                ' The list object is reached late-bound and must expose a Row member, as a
                ' DataRowView does, to give the source DataRow.
                Dim SourceRow As DataRow = CType(row.ListObject.row, DataRow)
                Dim NewRow As Data.DataRow = AnalysisDatatable.NewRow
                ' Values are copied by column name, so each output column must exist in the source
                ' table.
                For Each Column As Data.DataColumn In AnalysisDatatable.Columns
                    NewRow(Column.ColumnName) = SourceRow.Item(Column.ColumnName)
                Next
                AnalysisDatatable.Rows.Add(NewRow)
            Next
        End If

        OpenDerivedDataset(AnalysisDataCollection, SourceAnalysisDataCollection, NewTableName, AnalysisDatatable, SchemaDataSet, AnalysisDataCollection.enumDerivedType.Dataset)

    End Sub

#End Region

#Region " Derived Datasets "

    ''' <summary>
    ''' A new derived table is named after its source with the tab count (Sales_2); a rebuilt one
    ''' keeps its collection's name.
    ''' </summary>
    Private Function DerivedTableName(ByVal AnalysisDataCollection As AnalysisDataCollection, ByVal SourceAnalysisDataCollection As AnalysisDataCollection) As String
        ' Rebuilding keeps the existing collection's name, so a refresh does not rename its table.
        If AnalysisDataCollection IsNot Nothing Then Return DataFunctions.ConvertToValidColumnName(AnalysisDataCollection.Name)
        Dim TableName As String = SourceAnalysisDataCollection.Name
        ' A trailing _number is stripped before the new suffix is added, so names do not pile up
        ' suffixes. Example: for Sales_2, LastIndexOf gives 5, Mid from position 7 is 2, which is
        ' numeric, so the base becomes Sales; Sales_EU keeps its suffix because EU is not numeric.
        Dim Position As Integer = TableName.LastIndexOf("_")
        If Position > 0 AndAlso IsNumeric(Mid(TableName, Position + 2)) Then TableName = Mid(TableName, 1, Position)
        ' The suffix is the tab count before the new tab is added: with three tabs open, Sales
        ' becomes Sales_3.
        Return DataFunctions.ConvertToValidColumnName(TableName & "_" & Me.tcWorkspace.Tabs.Count)
    End Function

    ''' <summary>
    ''' Builds the schema info handed to OpenDataSource: one table, named after the data table plus
    ''' Schema, which AddDerivedColumn fills with one row per derived column.
    ''' </summary>
    Private Function NewSchemaDataSet(ByVal TableName As String) As Data.DataSet
        Dim SchemaTable As New Data.DataTable(TableName & "Schema")
        SchemaTable.Columns.Add(New Data.DataColumn("BaseTableName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("ColumnName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("BaseColumnName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("ColumnOrdinal", GetType(System.Int32)))
        SchemaTable.Columns.Add(New Data.DataColumn("IsAliased", GetType(System.Boolean)))
        SchemaTable.Columns.Add(New Data.DataColumn("isRTF", GetType(System.Boolean)))
        Dim SchemaDataSet As New Data.DataSet
        SchemaDataSet.Tables.Add(SchemaTable)
        Return SchemaDataSet
    End Function

    Private Sub AddDerivedColumn(ByVal Table As Data.DataTable, ByVal SchemaTable As Data.DataTable, ByVal ColumnName As String, ByVal DataType As Type, ByVal ColumnType As String)
        ' Columns.Add throws on a duplicate name, which callers avoid by checking Contains first
        ' where names can repeat.
        Dim NewColumn As Data.DataColumn = Table.Columns.Add(ColumnName, DataType)
        ' The Type tag (Original, Count or Summary) tells GetGroupRow how to fill this column.
        NewColumn.ExtendedProperties.Add("Type", ColumnType)
        Dim SchemaRow As System.Data.DataRow = SchemaTable.NewRow
        SchemaRow("BaseTableName") = Table.TableName
        SchemaRow("ColumnName") = ColumnName
        SchemaRow("BaseColumnName") = ColumnName
        ' The ordinal is read after the add, so the first column gets 0 and the schema rows follow
        ' the table's column order.
        SchemaRow("ColumnOrdinal") = Table.Columns.Count - 1
        SchemaRow("IsAliased") = False
        SchemaRow("isRTF") = False
        SchemaTable.Rows.Add(SchemaRow)
    End Sub

    ''' <summary>
    ''' Opens (or rebinds) the derived collection and records the source grid's sort and grouping
    ''' it was built from, so a refresh can build it again.
    ''' </summary>
    Private Sub OpenDerivedDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, ByVal SourceAnalysisDataCollection As AnalysisDataCollection, ByVal NewTableName As String, ByVal AnalysisDatatable As Data.DataTable, ByVal SchemaDataSet As Data.DataSet, ByVal DerivedType As AnalysisDataCollection.enumDerivedType)
        Dim SourceDataCollectionColumns As New List(Of AnalysisDataCollection.DataCollectionColumn)
        ' The source grid's current sort and grouping are captured before opening; the post-read
        ' pass applies them to the source grid again before it refills this dataset, so refreshed
        ' rows come out of the same groups.
        For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).SortedColumns
            SourceDataCollectionColumns.Add(ColumnInfo(Column))
        Next

        Dim NewDataset As New Data.DataSet
        NewDataset.Tables.Add(AnalysisDatatable)

        ' Open works ByRef: a failed open sets AnalysisDataCollection to Nothing, and then neither
        ' the derived type nor the captured columns are stored.
        Open(AnalysisDataCollection, SourceAnalysisDataCollection, NewTableName, NewDataset, SchemaDataSet, "")
        If AnalysisDataCollection Is Nothing Then Exit Sub

        AnalysisDataCollection.DerivedType = DerivedType
        AnalysisDataCollection.SourceDataCollectionColumns = SourceDataCollectionColumns
        ' Once a derived tab exists, the workspace tab strip switches to the default style with
        ' tabs at the top left.
        Me.tcWorkspace.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
        Me.tcWorkspace.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
    End Sub

    ''' <summary>
    ''' A grid column's layout as a data collection keeps it.
    ''' </summary>
    Private Function ColumnInfo(ByVal Column As Infragistics.Win.UltraWinGrid.UltraGridColumn) As AnalysisDataCollection.DataCollectionColumn
        Dim Info As New AnalysisDataCollection.DataCollectionColumn
        Info.Key = Column.Key
        Info.SortIndicator = Column.SortIndicator
        Info.Hidden = Column.Hidden
        Info.IsGroupByColumn = Column.IsGroupByColumn
        ' Width is clamped before CShort so a wide column cannot overflow it: a 40000-pixel width
        ' is stored as 32767.
        Info.Width = CShort(Math.Min(Column.Width, Short.MaxValue))
        Info.Caption = Column.Header.Caption
        Return Info
    End Function

#End Region

#Region " Private Methods "

    Friend Sub frmPivotWizard_Completed(ByVal AnalysisDataCollection As AnalysisDataCollection, _
                                        ByVal SourceAnalysisDataCollection As AnalysisDataCollection, _
                                        ByVal RowLabelColumnList As List(Of String), _
                                        ByVal ColumnLabelColumnList As List(Of String), _
                                        ByVal SummaryColumnList As List(Of String))

        ' Only the first entry of each wizard list is used. The row-label column's distinct values
        ' become output columns, the column-label column's distinct values become output rows, and
        ' each cell sums the summary column.
        Dim RowLabelColumnKey As String = RowLabelColumnList(0)
        Dim ColumnLabelColumnKey As String = ColumnLabelColumnList(0)
        Dim SummaryColumnKey As String = SummaryColumnList(0)

        Dim RowLabelColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(RowLabelColumnKey)
        Dim GroupByColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(ColumnLabelColumnKey)
        Dim SummaryColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(SummaryColumnKey)

        Dim NewTableName As String

        Dim AnalysisDatatable As Data.DataTable
        Dim SchemaTable As Data.DataTable
        Dim SchemaDataSet As Data.DataSet
        Dim SourceDataCollectionColumns As List(Of AnalysisDataCollection.DataCollectionColumn)

        ' Naming follows the same rule as DerivedTableName: a new table gets the source name
        ' without a numeric suffix plus the tab count, while a rebuilt one keeps its collection's
        ' name.
        If AnalysisDataCollection Is Nothing Then


            Dim TableName As String = SourceAnalysisDataCollection.Name
            Dim Position As Integer = TableName.LastIndexOf("_")
            If Position > 0 Then
                Dim NumericPart As String = Mid(TableName, Position + 2)
                If IsNumeric(NumericPart) Then
                    TableName = Mid(TableName, 1, Position)
                End If
            End If

            NewTableName = DataFunctions.ConvertToValidColumnName(TableName & "_" & Me.tcWorkspace.Tabs.Count)

        Else
            NewTableName = DataFunctions.ConvertToValidColumnName(AnalysisDataCollection.Name)
        End If

        AnalysisDatatable = New Data.DataTable(NewTableName)
        SchemaTable = New Data.DataTable(NewTableName & "Schema")
        SchemaDataSet = New Data.DataSet
        SourceDataCollectionColumns = New List(Of AnalysisDataCollection.DataCollectionColumn)

        SchemaDataSet.Tables.Add(SchemaTable)
        SchemaTable.Columns.Add(New Data.DataColumn("BaseTableName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("ColumnName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("BaseColumnName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("ColumnOrdinal", GetType(System.Int32)))
        SchemaTable.Columns.Add(New Data.DataColumn("IsAliased", GetType(System.Boolean)))
        SchemaTable.Columns.Add(New Data.DataColumn("isRTF", GetType(System.Boolean)))

        Dim iColumn As Integer = 0
        ' The first output column is the column-label column, copied with its type and expression,
        ' and only when the grid is bound to a DataSet. It is found by the grid column's Index,
        ' which relies on band 0 listing columns in the table's order.
        If TypeOf SourceAnalysisDataCollection.dgAnalysis.DataSource Is System.Data.DataSet Then

            Dim Column As Data.DataColumn
            Dim NewColumn As Data.DataColumn
            Dim DataCollectionColumn As AnalysisDataCollection.DataCollectionColumn
            Dim SchemaRow As System.Data.DataRow
            Column = CType(SourceAnalysisDataCollection.dgAnalysis.DataSource, Data.DataSet).Tables(0).Columns(GroupByColumn.Index)
            NewColumn = AnalysisDatatable.Columns.Add(Column.ColumnName, Column.DataType, Column.Expression)
            NewColumn.ExtendedProperties.Add("Type", "Original")

            SchemaRow = SchemaTable.NewRow
            SchemaRow("BaseTableName") = NewTableName
            SchemaRow("ColumnName") = NewColumn.ColumnName
            SchemaRow("BaseColumnName") = NewColumn.ColumnName
            SchemaRow("ColumnOrdinal") = iColumn
            SchemaRow("IsAliased") = False
            SchemaRow("isRTF") = False
            SchemaTable.Rows.Add(SchemaRow)

            iColumn += 1

        End If

        Dim MyColumns As New List(Of String)
        ' First pass: each distinct row-label value becomes a column named after it. Null becomes
        ' Caption_NullValue and empty becomes Caption_Blank, then the name is trimmed and
        ' lowercased; with caption Region, the values East, EAST and null give two columns, east
        ' and region_nullvalue.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In SourceAnalysisDataCollection.dgAnalysis.Rows.GetFilteredInNonGroupByRows
            Dim myValue As Object = row.Cells(RowLabelColumn).Value
            If myValue Is System.DBNull.Value Then
                myValue = RowLabelColumn.Header.Caption & "_NullValue"
            ElseIf CStr(myValue) = "" Then
                myValue = RowLabelColumn.Header.Caption & "_Blank"
            End If

            myValue = Trim(myValue).ToLower

            ' MyColumns gets the label even when no column is added, and its order fixes the order
            ' of the values in each output row.
            If MyColumns.Contains(myValue) = False Then

                If TypeOf SourceAnalysisDataCollection.dgAnalysis.DataSource Is System.Data.DataSet Then

                ' Cells take the summary column's data type; a combination with no matching rows
                ' is later stored as 0.
                Dim NewColumn As Data.DataColumn = AnalysisDatatable.Columns.Add(myValue, SummaryColumn.DataType)
                NewColumn.ExtendedProperties.Add("Type", "Original")

                Dim SchemaRow As System.Data.DataRow = SchemaTable.NewRow
                SchemaRow("BaseTableName") = NewTableName
                SchemaRow("ColumnName") = NewColumn.ColumnName
                SchemaRow("BaseColumnName") = NewColumn.ColumnName
                SchemaRow("ColumnOrdinal") = iColumn
                SchemaRow("IsAliased") = False
                SchemaRow("isRTF") = False
                SchemaTable.Rows.Add(SchemaRow)

                iColumn += 1

                End If

                MyColumns.Add(myValue)
            End If

        Next

        'Create New Datatable
        Dim MyRows As New List(Of String)
        ' Second pass: one output row per distinct column-label value, compared in the same
        ' trimmed, lowercased form; the first cell keeps the raw value from the first source row
        ' seen.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In SourceAnalysisDataCollection.dgAnalysis.Rows.GetFilteredInNonGroupByRows
            Dim myValue As Object = row.Cells(GroupByColumn).Value

            If myValue Is System.DBNull.Value Then
                myValue = GroupByColumn.Header.Caption & "_NullValue"
            ElseIf CStr(myValue) = "" Then
                myValue = GroupByColumn.Header.Caption & "_Blank"
            End If

            myValue = Trim(myValue).ToLower
            If MyRows.Contains(myValue) = False Then
                Dim Values As List(Of Object) = New List(Of Object)
                Values.Add(row.Cells(GroupByColumn).Value)
                For Each str As String In MyColumns
                    Dim myValue2 As Object = Nothing
                    ' Each cell is Compute(sum) over the source table with two conditions: the
                    ' column-label value (or is null) and PivotLabelFilter for the row label.
                    ' DataTable string comparison follows the table's CaseSensitive setting, false
                    ' by default, so the lowercased label east still matches East.
                    If row.Cells(GroupByColumn).Value Is System.DBNull.Value Then
                        myValue2 = SourceAnalysisDataCollection.DataSource.Tables(0).Compute(String.Format("sum([{0}])", SummaryColumnKey), String.Format("[{0}] is null and {1}", ColumnLabelColumnKey, PivotLabelFilter(RowLabelColumnKey, RowLabelColumn.Header.Caption, str)))
                    Else
                        ' String values have their single quotes doubled for the filter; other
                        ' types are placed between quotes as they format and left to the
                        ' expression engine to convert.
                        If AnalysisDatatable.Columns(ColumnLabelColumnKey).DataType Is GetType(System.String) Then

                            myValue2 = SourceAnalysisDataCollection.DataSource.Tables(0).Compute(String.Format("sum([{0}])", SummaryColumnKey), String.Format("[{0}]='{1}' and {2}", ColumnLabelColumnKey, row.Cells(GroupByColumn).Value.ToString.Replace("'", "''"), PivotLabelFilter(RowLabelColumnKey, RowLabelColumn.Header.Caption, str)))

                        Else

                            myValue2 = SourceAnalysisDataCollection.DataSource.Tables(0).Compute(String.Format("sum([{0}])", SummaryColumnKey), String.Format("[{0}]='{1}' and {2}", ColumnLabelColumnKey, row.Cells(GroupByColumn).Value, PivotLabelFilter(RowLabelColumnKey, RowLabelColumn.Header.Caption, str)))


                        End If
                    End If

                    ' A sum over no matching rows gives DBNull, stored as 0. Example: rows (Jan,
                    ' East, 10), (Jan, West, 5) and (Feb, East, 7), pivoted with Region as row
                    ' label, Month as column label and Amount summed, give Jan 10, 5 and Feb 7, 0
                    ' under the columns east and west.
                    If myValue2 Is System.DBNull.Value Then
                        Values.Add(0)
                    Else
                        Values.Add(myValue2)
                    End If
                Next

                ' Rows.Add takes values by ordinal: the column-label value first, then one per
                ' label in MyColumns order, matching the order in which the columns were added.
                Dim NewRow As Data.DataRow = AnalysisDatatable.Rows.Add(Values.ToArray)

                MyRows.Add(myValue)

            End If
        Next

        ' A table with no columns, as from a grid not bound to a DataSet, opens nothing.
        If AnalysisDatatable.Columns.Count <> 0 Then

            Dim NewDataset As New Data.DataSet
            NewDataset.Tables.Add(AnalysisDatatable)

            Open( _
            AnalysisDataCollection, _
            SourceAnalysisDataCollection, _
            NewTableName, _
            NewDataset, _
            SchemaDataSet, _
            "")

            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.Pivot
            ' The pivot stores an empty column list, so the post-read pass clears the source
            ' grid's sort before refilling it.
            AnalysisDataCollection.SourceDataCollectionColumns = SourceDataCollectionColumns
            Me.tcWorkspace.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
            Me.tcWorkspace.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft

        End If

    End Sub

    ''' <summary>
    ''' Keeps each source row whose key group contains at least one row meeting all the match
    ''' filters. For each source row, the rows sharing its key values are gathered into a scratch
    ''' table and the joined filter is run over them; a hit adds the source row. Example: key
    ''' CustomerId with filter Status='Closed' keeps both rows of a customer with one Open and one
    ''' Closed row, and drops customers with no Closed row.
    ''' </summary>
    Friend Sub frmCrossReferenceWizard_Completed(ByVal AnalysisDataCollection As AnalysisDataCollection, _
                                        ByVal SourceAnalysisDataCollection As AnalysisDataCollection, _
                                        ByVal KeyColumnNames As List(Of String), _
                                        ByVal ResultMatchColumnFilters As List(Of TortenixColumnFilter))

        Dim NewTableName As String

        Dim AnalysisDatatable As Data.DataTable
        Dim SchemaTable As Data.DataTable
        Dim SchemaDataSet As Data.DataSet
        Dim SourceDataCollectionColumns As List(Of AnalysisDataCollection.DataCollectionColumn)

        If AnalysisDataCollection Is Nothing Then


            Dim TableName As String = SourceAnalysisDataCollection.Name
            Dim Position As Integer = TableName.LastIndexOf("_")
            If Position > 0 Then
                Dim NumericPart As String = Mid(TableName, Position + 2)
                If IsNumeric(NumericPart) Then
                    TableName = Mid(TableName, 1, Position)
                End If
            End If

            NewTableName = DataFunctions.ConvertToValidColumnName(TableName & "_" & Me.tcWorkspace.Tabs.Count)

        Else
            NewTableName = DataFunctions.ConvertToValidColumnName(AnalysisDataCollection.Name)
        End If

        AnalysisDatatable = New Data.DataTable(NewTableName)
        SchemaTable = New Data.DataTable(NewTableName & "Schema")
        SchemaDataSet = New Data.DataSet
        SourceDataCollectionColumns = New List(Of AnalysisDataCollection.DataCollectionColumn)

        SchemaDataSet.Tables.Add(SchemaTable)
        SchemaTable.Columns.Add(New Data.DataColumn("BaseTableName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("ColumnName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("BaseColumnName", GetType(System.String)))
        SchemaTable.Columns.Add(New Data.DataColumn("ColumnOrdinal", GetType(System.Int32)))
        SchemaTable.Columns.Add(New Data.DataColumn("IsAliased", GetType(System.Boolean)))
        SchemaTable.Columns.Add(New Data.DataColumn("isRTF", GetType(System.Boolean)))


        Dim iColumn As Integer = 0
        ' Output columns are the source grid's visible columns in table order, each with a schema
        ' row; the schema rows' BaseColumnName later drives every copy, so they must stay in step
        ' with the columns.
        If TypeOf SourceAnalysisDataCollection.dgAnalysis.DataSource Is System.Data.DataSet = True Then

            For Each Column As Data.DataColumn In CType(SourceAnalysisDataCollection.dgAnalysis.DataSource, Data.DataSet).Tables(0).Columns
                If SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(Column.ColumnName).Hidden = False Then
                    Dim NewColumn As Data.DataColumn = AnalysisDatatable.Columns.Add(Column.ColumnName, Column.DataType, Column.Expression)
                    NewColumn.ExtendedProperties.Add("Type", "Original")

                    Dim SchemaRow As System.Data.DataRow = SchemaTable.NewRow
                    SchemaRow("BaseTableName") = NewTableName
                    SchemaRow("ColumnName") = NewColumn.ColumnName
                    SchemaRow("BaseColumnName") = NewColumn.ColumnName
                    SchemaRow("ColumnOrdinal") = iColumn
                    SchemaRow("IsAliased") = False
                    SchemaRow("isRTF") = False
                    SchemaTable.Rows.Add(SchemaRow)

                    iColumn += 1

                End If
            Next

        End If

        Dim SourceTable As DataTable = SourceAnalysisDataCollection.DataSource.Tables(0)
        Dim Sb As New Text.StringBuilder
        ' The filters are joined with and, so a row must meet all of them; with no filters the
        ' string stays empty and Select returns every row, so all source rows are kept.
        For Each Filter As TortenixColumnFilter In ResultMatchColumnFilters

            If Sb.Length > 0 Then
                Sb.Append(" and ")
            End If
            Sb.Append(Filter.GetFilterString)

        Next Filter

        Dim TempDatatable As DataTable = AnalysisDatatable.Clone
        For Each SourceRow As DataRow In SourceTable.Rows

            Dim KeySB As New Text.StringBuilder
            ' Key condition per column: null becomes is null, strings are quoted with doubled
            ' quotes, numeric types go unquoted and anything else is quoted as formatted; the
            ' parts are joined with and.
            For Each KeyColumnName As String In KeyColumnNames
                If KeySB.Length > 0 Then
                    KeySB.Append(" and ")
                End If
                If IsDBNull(SourceRow(KeyColumnName)) = True Then
                    KeySB.Append(String.Format("[{0}] is null", KeyColumnName, SourceRow(KeyColumnName)))
                ElseIf SourceTable.Columns(KeyColumnName).DataType Is GetType(System.String) Then
                    KeySB.Append(String.Format("[{0}]='{1}'", KeyColumnName, SourceRow(KeyColumnName).ToString.Replace("'", "''")))
                ElseIf ReportShared.isNumericDataType(SourceTable.Columns(KeyColumnName).DataType) = True Then
                    KeySB.Append(String.Format("[{0}]={1}", KeyColumnName, SourceRow(KeyColumnName)))
                Else
                    KeySB.Append(String.Format("[{0}]='{1}'", KeyColumnName, SourceRow(KeyColumnName)))
                End If
            Next

            ' The scratch table is a clone of the output schema, cleared for each source row so
            ' only that row's key group is tested.
            TempDatatable.Clear()
            ' Each source row triggers its own Select over the whole source table, so the work
            ' grows with the square of the row count.
            For Each DatarowX As DataRow In SourceTable.Select(KeySB.ToString)

                Dim Datarow2X As DataRow = TempDatatable.NewRow

                Dim Itemarray(SchemaTable.Rows.Count - 1) As Object
                For i2 As Integer = 0 To Itemarray.Length - 1
                    ' Values are taken by each schema row's BaseColumnName in schema order, which
                    ' is the scratch table's column order.
                    Itemarray(i2) = DatarowX.Item(SchemaTable.Rows(i2)("BaseColumnName"))
                Next

                Datarow2X.ItemArray = Itemarray
                TempDatatable.Rows.Add(Datarow2X)
            Next


            ' The match filter is tested against the whole key group, not just the current row.
            Dim MatchingRows As DataRow() = TempDatatable.Select(Sb.ToString)
            If MatchingRows.Length > 0 Then

                Dim DatarowX2 As DataRow = AnalysisDatatable.NewRow

                Dim Itemarray(SchemaTable.Rows.Count - 1) As Object
                For i2 As Integer = 0 To Itemarray.Length - 1
                    Itemarray(i2) = SourceRow.Item(SchemaTable.Rows(i2)("BaseColumnName"))
                Next

                DatarowX2.ItemArray = Itemarray
                AnalysisDatatable.Rows.Add(DatarowX2)
            End If

        Next

        If AnalysisDatatable.Columns.Count <> 0 Then

            Dim NewDataset As New Data.DataSet
            NewDataset.Tables.Add(AnalysisDatatable)

            Open( _
            AnalysisDataCollection, _
            SourceAnalysisDataCollection, _
            NewTableName, _
            NewDataset, _
            SchemaDataSet, _
            "")

            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.CrossReference
            AnalysisDataCollection.SourceDataCollectionColumns = SourceDataCollectionColumns
            Me.tcWorkspace.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
            Me.tcWorkspace.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
            GetGroupRow(SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Layout.Rows, AnalysisDatatable)

        End If

    End Sub


    ''' <summary>
    ''' Recursive walk of grid group rows that adds one table row per lowest-level group. A row
    ''' whose first child has no list object is itself a group row, so the walk goes down into its
    ''' children; otherwise the children are data rows and this row is a leaf group. Each row passed
    ''' in is expected to have a child band with at least one row.
    ''' </summary>
    Private Sub GetGroupRow(ByVal rows As Infragistics.Win.UltraWinGrid.RowsCollection, ByVal Table As Data.DataTable)

        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In rows

            If Row.ChildBands(0).Rows(0).ListObject Is Nothing Then
                GetGroupRow(Row.ChildBands(0).Rows, Table)
            Else

                Dim DatarowX As Data.DataRow = CType(Row.ChildBands(0).Rows(0).ListObject.row, Data.DataRow)

                Dim NewRow As Data.DataRow = Table.NewRow

                ' Original columns take the first data row's value, Count takes the number of
                ' child rows and Summary is skipped here; a column with no Type tag falls to the
                ' last branch and is copied like an Original one.
                For Each Column As Data.DataColumn In Table.Columns
                    If Column.ExtendedProperties("Type") = "Original" Then
                        NewRow(Column.ColumnName) = DatarowX.Item(Column.ColumnName)
                    ElseIf Column.ExtendedProperties("Type") = "Count" Then
                        NewRow(Column.ColumnName) = Row.ChildBands(0).Rows.Count
                    ElseIf Column.ExtendedProperties("Type") = "Summary" Then
                        Continue For
                    ElseIf Table.Columns.Contains(Column.ColumnName) = True Then
                        NewRow(Column.ColumnName) = DatarowX.Item(Column.ColumnName)
                    End If
                Next

                ' Each band summary over the group's rows is written to the column named by the
                ' prefix rule CreateSummaryDataset uses, so the table must carry a column of that
                ' name.
                For Each SummaryValue As Infragistics.Win.UltraWinGrid.SummaryValue In Row.ChildBands(0).Rows.SummaryValues

                    Dim SummaryName As String
                    Select Case SummaryValue.SummarySettings.SummaryType
                        Case Infragistics.Win.UltraWinGrid.SummaryType.Average
                            SummaryName = "AveOf" & SummaryValue.SummarySettings.SourceColumn.Key
                        Case Infragistics.Win.UltraWinGrid.SummaryType.Count
                            SummaryName = "CountOf" & SummaryValue.SummarySettings.SourceColumn.Key
                        Case Infragistics.Win.UltraWinGrid.SummaryType.Maximum
                            SummaryName = "MaxOf" & SummaryValue.SummarySettings.SourceColumn.Key
                        Case Infragistics.Win.UltraWinGrid.SummaryType.Minimum
                            SummaryName = "MinOf" & SummaryValue.SummarySettings.SourceColumn.Key
                        Case Infragistics.Win.UltraWinGrid.SummaryType.Sum
                            SummaryName = "SumOf" & SummaryValue.SummarySettings.SourceColumn.Key
                        Case Else
                            SummaryName = SummaryValue.SummarySettings.SummaryType.ToString & SummaryValue.SummarySettings.SourceColumn.Key
                    End Select

                    NewRow(SummaryName) = SummaryValue.Value

                Next

                Table.Rows.Add(NewRow)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Reports what the newly selected collection is showing: its inner tab keyed Data maps to
    ''' DataGrid; otherwise the first control on that inner page decides Chart or Document, and any
    ''' other control raises nothing. Each workspace tab page is expected to hold the collection as
    ''' its first control.
    ''' </summary>
    Private Sub tcWorkspace_SelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcWorkspace.SelectedTabChanged
        If Me.tcWorkspace.SelectedTab Is Nothing Then Return
        Dim AnalysisDataCollection As AnalysisDataCollection

        AnalysisDataCollection = CType(Me.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

        If AnalysisDataCollection.tcDataCollection.SelectedTab Is Nothing = False Then

            If AnalysisDataCollection.tcDataCollection.SelectedTab.Key = "Data" Then
                RaiseEvent TabTypeChanged(AnalysisBase.TabType.DataGrid)
            Else
                If TypeOf AnalysisDataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0) Is Chart.AnalysisChart Then
                    RaiseEvent TabTypeChanged(AnalysisBase.TabType.Chart)
                ElseIf TypeOf AnalysisDataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
                    RaiseEvent TabTypeChanged(AnalysisBase.TabType.Document)
                End If
            End If

        End If

    End Sub

    Private Sub tcAnalysis_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcWorkspace.MouseClick

        ' The cursor is read again and turned into this control's coordinates rather than taken
        ' from e.
        Dim pt As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)

        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tcWorkspace.Tabs

            If tab.Text = "Data" Then Continue For

            ' Tab bounds from accessibility are in screen coordinates; subtracting this control's
            ' own screen origin puts them in the same frame as pt.
            Dim tabsRectangle As Rectangle = New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, _
                                                        tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, _
                                                        tab.AccessibilityObject.Bounds.Width, _
                                                        tab.AccessibilityObject.Bounds.Height)

            If tabsRectangle.Contains(pt.X, pt.Y) Then
                RaiseEvent MouseClicked(Me, e)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Filter for one pivot column label; the null and blank placeholder names match null and
    ''' empty values.
    ''' </summary>
    Private Function PivotLabelFilter(ByVal ColumnKey As String, ByVal Caption As String, ByVal Label As String) As String
        ' Labels arrive trimmed and lowercased, so the placeholders are put into that form before
        ' comparing. With caption Region, region_nullvalue gives [Region] is null and region_blank
        ' gives [Region]=''; any other label, e.g. o'neil, gives [Region]='o''neil'. A real value
        ' spelled like a placeholder is filtered as null or blank.
        If Label = Trim(Caption & "_NullValue").ToLower Then Return String.Format("[{0}] is null", ColumnKey)
        If Label = Trim(Caption & "_Blank").ToLower Then Return String.Format("[{0}]=''", ColumnKey)
        Return String.Format("[{0}]='{1}'", ColumnKey, Label.Replace("'", "''"))
    End Function

    ''' <summary>
    ''' Relays a hosted collection's tab-type change; hooked in the Open overloads after a
    ''' successful open.
    ''' </summary>
    Private Sub AnalysisDataCollection_TabTypeChanged(ByVal NewTabType As AnalysisBase.TabType)
        RaiseEvent TabTypeChanged(NewTabType)
    End Sub

#Region " Custom Class"

    ''' <summary>
    ''' Holder for a collection's name, source name, column layouts and derived type.
    ''' </summary>
    Protected Friend Class DataCollection
        Protected Friend Property Name() As String
        Protected Friend Property SourceDataCollectionName() As String
        Protected Friend Property DataCollectionColumns() As List(Of AnalysisDataCollection.DataCollectionColumn)
        Protected Friend Property SourceDataCollectionColumn() As List(Of AnalysisDataCollection.DataCollectionColumn)
        Protected Friend Property AnalysisDataCollection() As AnalysisDataCollection
        Protected Friend Property DerivedType() As AnalysisDataCollection.enumDerivedType

        ''' <summary>
        ''' Lists start empty and DerivedType starts as None, so callers can add without null
        ''' checks.
        ''' </summary>
        Protected Friend Sub New()
            Me.DerivedType = AnalysisDataCollection.enumDerivedType.None
            Me.DataCollectionColumns = New List(Of AnalysisDataCollection.DataCollectionColumn)
            Me.SourceDataCollectionColumn = New List(Of AnalysisDataCollection.DataCollectionColumn)
        End Sub
    End Class


#End Region

#End Region

#Region " Workspace Save "

    ''' <summary>
    ''' Saves to the remembered file, asking for a name only when none is known; cancelling the
    ''' dialog writes nothing and leaves WorkspaceFileName empty. The default name is the text of
    ''' the tab hosting this workspace, so its Parent must be a tab page control.
    ''' </summary>
    Protected Friend Sub SaveWorkspace()

        If WorkspaceFileName = "" Then
            Dim SaveFileDialog As New SaveFileDialog
            SaveFileDialog.Title = "Save Workspace"
            SaveFileDialog.Filter = "Workspace XML File|*.wspx"
            ' Stand-alone mode starts the dialog in a folder under common application data;
            ' otherwise it starts in the user's documents folder.
            If AnalysisBase.StandAloneMode Then
                SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "Tortenix\Tortenix.Insight\SavedDefinitions"
            Else
                SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End If
            SaveFileDialog.FileName = CType(Me.Parent, Infragistics.Win.UltraWinTabControl.UltraTabPageControl).Tab.Text

            Dim x As DialogResult = SaveFileDialog.ShowDialog
            If x <> Windows.Forms.DialogResult.OK Then Exit Sub
            WorkspaceFileName = SaveFileDialog.FileName

        End If

        Me.SerialiseWorkspace(WorkspaceFileName)

    End Sub

    ''' <summary>
    ''' Asks for a file every time, starting from the remembered one when there is one, and makes
    ''' the chosen file the remembered one.
    ''' </summary>
    Protected Friend Sub SaveWorkspaceAs()
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.Title = "Save Workspace"
        SaveFileDialog.Filter = "Workspace XML File|*.wspx"
        If AnalysisBase.StandAloneMode Then
            SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "Tortenix\Tortenix.Insight\SavedDefinitions"
        Else
            SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If
        If WorkspaceFileName = "" Then
            SaveFileDialog.FileName = CType(Me.Parent, Infragistics.Win.UltraWinTabControl.UltraTabPageControl).Tab.Text
        Else
            SaveFileDialog.FileName = WorkspaceFileName
        End If

        Dim x As DialogResult = SaveFileDialog.ShowDialog
        If x <> Windows.Forms.DialogResult.OK Then Exit Sub
        WorkspaceFileName = SaveFileDialog.FileName
        SerialiseWorkspace(WorkspaceFileName)

    End Sub

    ''' <summary>
    ''' Writes a Workspace root with Name and PrimaryDataCollectionKey attributes, then the
    ''' connection, an optional SQL element and one AnalysisDataCollection element per tab in tab
    ''' order. Tab order matters on load, where SourceKey is looked up among collections already
    ''' read, so a source must come before the collections derived from it.
    ''' </summary>
    Private Sub SerialiseWorkspace(ByVal FileName As String)


        Dim Settings As New Xml.XmlWriterSettings()
        Settings.Indent = True
        Settings.IndentChars = "    "

        Dim writer As Xml.XmlWriter
        Dim builder As System.IO.StringWriter = Nothing

        ' XmlWriter.Create replaces an existing file; the Finally closes the writer even when
        ' writing throws, which can leave a partly written file.
        writer = Xml.XmlWriter.Create(FileName, Settings)
        Try

            writer.WriteStartElement("Workspace")
            writer.WriteAttributeString("Name", CType(Me.Parent, Infragistics.Win.UltraWinTabControl.UltraTabPageControl).Tab.Text)
            writer.WriteAttributeString("PrimaryDataCollectionKey", PrimaryDataCollectionKey.ToString)

            ' The Connection object writes its own element here; DeSerialiseWorkspace reads it
            ' back by constructing a Connection from the reader.
            Connection.WriteConnection(writer)

            If Me.SQL <> "" Then
                writer.WriteStartElement("SQL")
                writer.WriteAttributeString("Text", Me.SQL)
                writer.WriteEndElement()  '' SQL
            End If

            writer.WriteStartElement("AnalysisDataCollections")

            ' Each tab page must hold an AnalysisDataCollection as its first control, or the cast
            ' throws.
            For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tcWorkspace.Tabs
                Dim AnalysisDataCollection As AnalysisDataCollection = CType(tab.TabPage.Controls(0), AnalysisDataCollection)
                Me.SerialiseDataCollection(writer, AnalysisDataCollection)
            Next

            writer.WriteEndElement()  '' AnalysisDataCollections

            writer.WriteEndElement()  '' Workspace

            writer.Flush()
        Finally
            writer.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes one collection: its name from its tab text, its Key, DerivedType as the enum name and
    ''' SourceKey when it has a source; then the captured source layout, its own grid columns and
    ''' its band summaries.
    ''' </summary>
    Private Sub SerialiseDataCollection(ByVal Writer As System.Xml.XmlWriter, ByVal AnalysisDataCollection As AnalysisDataCollection)

        Writer.WriteStartElement("AnalysisDataCollection")
        Writer.WriteAttributeString("Name", CType(AnalysisDataCollection.Parent, Infragistics.Win.UltraWinTabControl.UltraTabPageControl).Tab.Text)
        Writer.WriteAttributeString("Key", AnalysisDataCollection.Key.ToString)
        Writer.WriteAttributeString("DerivedType", AnalysisDataCollection.DerivedType.ToString)

        ' SourceKey is what lets a derived collection find its source when the file is read back.
        If AnalysisDataCollection.SourceAnalysisDataCollection Is Nothing = False Then
            Writer.WriteAttributeString("SourceKey", AnalysisDataCollection.SourceAnalysisDataCollection.Key.ToString)
        End If

        ' Source columns carry only Key, sort indicator, Hidden and grouping; width and caption
        ' are written only for the collection's own columns.
        If AnalysisDataCollection.SourceDataCollectionColumns Is Nothing = False AndAlso AnalysisDataCollection.SourceDataCollectionColumns.Count <> 0 Then

            Writer.WriteStartElement("SourceDataCollectionColumns")

            For Each MyColumn As AnalysisDataCollection.DataCollectionColumn In AnalysisDataCollection.SourceDataCollectionColumns
                Writer.WriteStartElement("DataCollectionColumn")

                Writer.WriteAttributeString("Key", MyColumn.Key)
                ' These values pass through implicit string conversion: SortIndicator is written
                ' as its number and Booleans as True or False, the forms that CShort and CBool
                ' read back.
                Writer.WriteAttributeString("SortIndicator", MyColumn.SortIndicator)
                Writer.WriteAttributeString("Hidden", MyColumn.Hidden)
                Writer.WriteAttributeString("IsGroupByColumn", MyColumn.IsGroupByColumn)

                Writer.WriteEndElement()  '' DataCollectionColumn

            Next
            Writer.WriteEndElement()  '' SourceDataCollectionColumns

        End If

        Writer.WriteStartElement("DataCollectionColumns")

        ' Every band 0 column is written, hidden ones included, so the load can restore hidden
        ' state, width and caption for each.
        For Each MyColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In AnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns

            Writer.WriteStartElement("DataCollectionColumn")

            Writer.WriteAttributeString("Key", MyColumn.Key)
            Writer.WriteAttributeString("SortIndicator", MyColumn.SortIndicator)
            Writer.WriteAttributeString("Hidden", MyColumn.Hidden)
            Writer.WriteAttributeString("IsGroupByColumn", MyColumn.IsGroupByColumn)
            Writer.WriteAttributeString("Width", MyColumn.Width)
            Writer.WriteAttributeString("Caption", MyColumn.Header.Caption)

            Writer.WriteEndElement()  '' DataCollectionColumn

        Next

        Writer.WriteEndElement()  '' DataCollectionColumns

        Writer.WriteStartElement("DataCollectionSummaries")

        For Each Summary As Infragistics.Win.UltraWinGrid.SummarySettings In AnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Summaries

            Writer.WriteStartElement("DataCollectionSummary")

            Writer.WriteAttributeString("SourceColumnKey", Summary.SourceColumn.Key)
            ' SummaryType is written as its integer value and restored with CInt and a cast.
            Writer.WriteAttributeString("SummaryType", Summary.SummaryType)

            Writer.WriteEndElement()  '' DataCollectionSummary

        Next

        Writer.WriteEndElement()  '' DataCollectionSummaries

        Writer.WriteEndElement()  '' AnalysisDataCollection

    End Sub

#End Region

#Region " Workspace Open "

    ''' <summary>
    ''' Reads the root attributes, then each child element: the connection, the SQL and the
    ''' collection list. After the loop only the primary collection is opened; derived collections
    ''' loaded without a data source are built from it in the post-read pass. A primary key not
    ''' among the loaded collections makes the dictionary lookup throw, which Open(Filename)
    ''' reports.
    ''' </summary>
    Private Function DeSerialiseWorkspace(ByVal reader As Xml.XmlReader) As AnalysisDataCollection

        '' move to the first attribute item
        While reader.MoveToNextAttribute
            Select Case reader.Name.ToLower

                Case "name" : Me.Name = reader.Value
                Case "primarydatacollectionkey" : PrimaryDataCollectionKey = New Guid(reader.Value)

            End Select
        End While

        '' move back to the element
        reader.MoveToElement()

        '' loop while we haven't reached the end of the XmlDocument
        reader.Read()
        While (Not reader.EOF)
            If reader.IsStartElement Then

                Select Case reader.Name.ToLower

                    ' Connection reads its own attributes from the reader; ReadStartElement then
                    ' steps past the element so the loop moves on.
                    Case "connection" : Connection = New Connector.Connection(reader) : reader.ReadStartElement()

                    ' GetWorkspaceSQL leaves the reader on the SQL element, which ReadStartElement
                    ' then consumes.
                    Case "sql" : Me.SQL = GetWorkspaceSQL(reader) : reader.ReadStartElement()

                    ' Returns with the reader on the next start element after the list, or at end
                    ' of file, so no extra Read is needed.
                    Case "analysisdatacollections" : DeSerialiseAnalysisDataCollections(reader)

                    Case Else : MessageBox.Show("Unknown Element " & reader.Name.ToLower)

                End Select
            Else
                ' End tags and other nodes are stepped over one by one.
                reader.Read()

            End If
        End While

        Dim AnalysisDataCollection As AnalysisDataCollection
        AnalysisDataCollection = Me.AnalysisDataCollections(Me.PrimaryDataCollectionKey)

        If Me.SQL <> "" Then
            AnalysisDataCollection.txtSQL.Text = Me.SQL
            AnalysisDataCollection.EnableSQL = True
        End If

        ' The post-read pass that follows this open, with DeSerialisingAWorkspace set, builds the
        ' derived collections and restores the saved layouts.
        Me.Open(AnalysisDataCollection)

        Return AnalysisDataCollection

    End Function

    ''' <summary>
    ''' Loops over the AnalysisDataCollection children by depth: it stops at the first start element
    ''' no deeper than the list element, which is the list's next sibling. Each child call reads up
    ''' to its own next sibling, so the loop needs no Read after it.
    ''' </summary>
    Private Sub DeSerialiseAnalysisDataCollections(ByVal reader As Xml.XmlReader)

        Dim Depth As Integer = reader.Depth
        reader.Read()
        While (Not reader.EOF)

            If reader.IsStartElement Then

                If reader.Depth <= Depth Then Exit While
                Me.DeSerialiseAnalysisDataCollection(reader)

            Else
                reader.Read()
            End If
        End While

    End Sub

    ''' <summary>
    ''' Builds one collection from its element. The saved Key replaces the new one so SourceKey and
    ''' PrimaryDataCollectionKey references resolve, and SourceKey is looked up among collections
    ''' already registered, throwing if the source was not read earlier. The collection is
    ''' registered before its child sections are read.
    ''' </summary>
    Private Sub DeSerialiseAnalysisDataCollection(ByVal reader As Xml.XmlReader)

        Dim Name As String = ""
        Dim SourceAnalysisDataCollectionKey As String = ""
        Dim Depth As Integer = reader.Depth

        Dim AnalysisDataCollection As New AnalysisDataCollection(Me)

        '' move to the first attribute item
        While reader.MoveToNextAttribute

            Select Case reader.Name.ToLower

                Case "name" : AnalysisDataCollection.Name = reader.Value
                Case "key" : AnalysisDataCollection.Key = New Guid(reader.Value)
                Case "sourcekey" : AnalysisDataCollection.SourceAnalysisDataCollection = Me.AnalysisDataCollections(New Guid(reader.Value))
                ' Matching is by the lowercased enum name as SerialiseDataCollection writes it; an
                ' unknown name falls back to None.
                Case "derivedtype"
                    Select Case reader.Value.ToLower
                        Case "summary"
                            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.Summary
                        Case "dataset"
                            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.Dataset
                        Case "pivot"
                            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.Pivot
                        Case "crossreference"
                            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.CrossReference
                        Case Else
                            AnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.None
                    End Select

            End Select
        End While

        ' A Key already in the dictionary makes Add throw, which fails the whole load.
        Me.AnalysisDataCollections.Add(AnalysisDataCollection.Key, AnalysisDataCollection)


        '' move back to the element
        reader.MoveToElement()

        '' loop while we haven't reached the end of the XmlDocument
        reader.Read()
        While (Not reader.EOF)
            If reader.IsStartElement Then

                ' The depth check ends the loop at the next sibling AnalysisDataCollection or at
                ' the end of the list.
                If reader.Depth <= Depth Then Exit While

                Select Case reader.Name.ToLower

                    Case "datacollectioncolumns" : Me.DeSerialiseDataCollectionColumn(reader, AnalysisDataCollection)
                    Case "sourcedatacollectioncolumns" : Me.DeSerialiseSourceDataCollectionColumn(reader, AnalysisDataCollection)
                    Case "datacollectionsummaries" : Me.DeSerialiseDataCollectionSummaries(reader, AnalysisDataCollection)

                    Case Else : MessageBox.Show("Unknown Element " & reader.Name.ToLower)

                End Select
            Else
                reader.Read()

            End If
        End While

    End Sub

    ''' <summary>
    ''' Returns the Text attribute, or an empty string when it is absent, and moves back to the
    ''' element so the caller can consume it.
    ''' </summary>
    Private Function GetWorkspaceSQL(ByVal Reader As System.Xml.XmlReader) As String

        Dim sSQL As String = ""

        While Reader.MoveToNextAttribute
            Select Case Reader.Name.ToLower
                Case "text" : sSQL = Reader.Value
            End Select
        End While

        '' move back to the element
        Reader.MoveToElement()
        Return sSQL
    End Function

    ''' <summary>
    ''' Reads the collection's own column layouts into SavedDataCollectionColumns, which the
    ''' post-read pass applies while DeSerialisingAWorkspace is set. Each DataCollectionColumn
    ''' element is empty, so one Read after its attributes moves past it.
    ''' </summary>
    Private Sub DeSerialiseDataCollectionColumn(ByVal reader As Xml.XmlReader, ByVal AnalysisDataCollection As AnalysisDataCollection)

        Dim Depth As Integer = reader.Depth
        reader.Read()
        While (Not reader.EOF)

            If reader.IsStartElement Then
                If reader.Depth <= Depth Then Exit While
                AnalysisDataCollection.SavedDataCollectionColumns.Add(Me.DeSerialiseDataCollectionColumn(reader))
                reader.Read()
            Else
                reader.Read()
            End If
        End While

    End Sub

    ''' <summary>
    ''' Reads the captured source layout into SourceDataCollectionColumns, which the post-read pass
    ''' applies to the source grid before refilling this collection.
    ''' </summary>
    Private Sub DeSerialiseSourceDataCollectionColumn(ByVal reader As Xml.XmlReader, ByVal AnalysisDataCollection As AnalysisDataCollection)

        Dim Depth As Integer = reader.Depth

        reader.Read()
        While (Not reader.EOF)

            If reader.IsStartElement Then
                If reader.Depth <= Depth Then Exit While
                AnalysisDataCollection.SourceDataCollectionColumns.Add(Me.DeSerialiseDataCollectionColumn(reader))
                reader.Read()
            Else
                reader.Read()
            End If
        End While

    End Sub

    ''' <summary>
    ''' Reads the band summaries into DataCollectionSummarys; the post-read pass replaces the grid's
    ''' summaries with them while a workspace is being loaded.
    ''' </summary>
    Private Sub DeSerialiseDataCollectionSummaries(ByVal reader As Xml.XmlReader, ByVal AnalysisDataCollection As AnalysisDataCollection)

        Dim Depth As Integer = reader.Depth

        reader.Read()
        While (Not reader.EOF)

            If reader.IsStartElement Then
                If reader.Depth <= Depth Then Exit While
                AnalysisDataCollection.DataCollectionSummarys.Add(Me.DeSerialiseSummary(reader))
                reader.Read()
            Else
                reader.Read()
            End If
        End While

    End Sub

    ''' <summary>
    ''' Turns one column element's attributes back into a DataCollectionColumn; unknown attributes
    ''' are ignored and missing ones keep their defaults. CShort and CBool read the number and
    ''' True/False text that SerialiseDataCollection writes.
    ''' </summary>
    Private Function DeSerialiseDataCollectionColumn(ByVal reader As Xml.XmlReader) As AnalysisDataCollection.DataCollectionColumn

        Dim DataCollectionColumn As New AnalysisDataCollection.DataCollectionColumn
        While reader.MoveToNextAttribute
            Select Case reader.Name.ToLower

                Case "key" : DataCollectionColumn.Key = reader.Value
                Case "sortindicator" : DataCollectionColumn.SortIndicator = CShort(reader.Value)
                Case "hidden" : DataCollectionColumn.Hidden = CBool(reader.Value)
                Case "isgroupbycolumn" : DataCollectionColumn.IsGroupByColumn = CBool(reader.Value)
                Case "width" : DataCollectionColumn.Width = CShort(reader.Value)
                Case "caption" : DataCollectionColumn.Caption = reader.Value

            End Select
        End While
        reader.MoveToElement()

        Return DataCollectionColumn

    End Function

    ''' <summary>
    ''' SummaryType comes back as the integer SerialiseDataCollection wrote; unknown attributes are
    ''' ignored.
    ''' </summary>
    Private Function DeSerialiseSummary(ByVal reader As Xml.XmlReader) As AnalysisDataCollection.DataCollectionSummary

        Dim DataCollectionSummary As New AnalysisDataCollection.DataCollectionSummary
        While reader.MoveToNextAttribute
            Select Case reader.Name.ToLower
                Case "sourcecolumnkey" : DataCollectionSummary.SourceColumnKey = reader.Value
                Case "summarytype" : DataCollectionSummary.SummaryType = CInt(reader.Value)
            End Select
        End While
        reader.MoveToElement()

        Return DataCollectionSummary

    End Function

    ''' <summary>
    ''' Collections whose DataRead was hooked in an Open overload report their read result here.
    ''' </summary>
    Private Sub AnalysisDataCollection_DataRead(ByVal Sender As Object, ByVal e As ReadReportData_EventArgs)

        PostDataReadOperations(e.Success)

    End Sub

    ''' <summary>
    ''' Runs after a data read. Outside a file load it first records each collection's current
    ''' columns; with more than one collection it refills each derived collection from its source,
    ''' then restores each collection's own sort and grouping; during a file load it also applies
    ''' saved hidden state, widths, captions and summaries. Both outcomes reset the status bar and
    ''' clear DeSerialisingAWorkspace.
    ''' </summary>
    Private Sub PostDataReadOperations(ByVal Success As Boolean)

        If Success Then

            ' Outside a file load the current grid columns become the saved layout, replacing the
            ' previous list, so the restore step below keeps what the user sees.
            If DeSerialisingAWorkspace = False Then

                For Each MyAnalysisDataCollection As AnalysisDataCollection In Me.AnalysisDataCollections.Values

                    MyAnalysisDataCollection.SavedDataCollectionColumns = New List(Of AnalysisDataCollection.DataCollectionColumn)

                    For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns

                        MyAnalysisDataCollection.SavedDataCollectionColumns.Add(ColumnInfo(Col))

                    Next

                Next

            End If

            ' With a single collection there is nothing derived to refill.
            If Me.AnalysisDataCollections.Count > 1 Then
                'Sort data - probably new set of columns sort other datacollections
                For Each MyAnalysisDataCollection As AnalysisDataCollection In Me.AnalysisDataCollections.Values
                    ' Only derived collections are refilled; the source is found by Name, and the
                    ' first match wins.
                    If Not MyAnalysisDataCollection.SourceAnalysisDataCollection Is Nothing Then

                        For Each MyAnalysisDataCollection2 As AnalysisDataCollection In Me.AnalysisDataCollections.Values
                            If MyAnalysisDataCollection2.Name = MyAnalysisDataCollection.SourceAnalysisDataCollection.Name Then

                                Me.tcWorkspace.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
                                Me.tcWorkspace.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft

                                ' Clearing SortedColumns removes grouping too; the derived
                                ' collection's captured source columns are then re-added so the
                                ' source grid groups and sorts as it did when the dataset was
                                ' built. Add's second argument is the descending flag, true for
                                ' indicator 2.
                                MyAnalysisDataCollection2.dgAnalysis.DisplayLayout.Bands(0).SortedColumns.Clear()
                                For Each Column As AnalysisDataCollection.DataCollectionColumn In MyAnalysisDataCollection.SourceDataCollectionColumns
                                    MyAnalysisDataCollection2.dgAnalysis.DisplayLayout.Bands(0).SortedColumns.Add(Column.Key, Column.SortIndicator = 2, Column.IsGroupByColumn)
                                Next


                                ' A collection with a data source is refilled in place; one
                                ' without, as after loading a file, is built by
                                ' CreateSummaryDataset or CreateNewDataset, which reuse the passed
                                ' collection. Because that collection is not Nothing, Open adds
                                ' nothing to AnalysisDataCollections, so the dictionary is not
                                ' changed while it is being enumerated.
                                If MyAnalysisDataCollection.DataSource Is Nothing = False Then

                                    Dim TargetTable As System.Data.DataTable
                                    TargetTable = MyAnalysisDataCollection.DataSource.Tables(0)
                                    ' Existing rows are dropped so the refill does not append to
                                    ' old data.
                                    TargetTable.Rows.Clear()

                                    If MyAnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.Summary Then
                                        Me.GetGroupRow(MyAnalysisDataCollection2.dgAnalysis.DisplayLayout.Bands(0).Layout.Rows, TargetTable)
                                    Else

                                        ' Non-summary types (dataset, pivot, cross-reference) are
                                        ' refilled like a plain dataset: a grouped source gives
                                        ' group rows, an ungrouped one gives its filtered, visible
                                        ' rows.
                                        Dim gorupbycolumnspresent As Boolean = False
                                        For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In MyAnalysisDataCollection2.dgAnalysis.DisplayLayout.Bands(0).SortedColumns
                                            If Column.IsGroupByColumn = True Then
                                                gorupbycolumnspresent = True
                                                Exit For
                                            End If
                                        Next

                                        If gorupbycolumnspresent = True Then
                                            Me.GetGroupRow(MyAnalysisDataCollection2.dgAnalysis.DisplayLayout.Bands(0).Layout.Rows, TargetTable)
                                        Else

                                            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MyAnalysisDataCollection2.dgAnalysis.DisplayLayout.Bands(0).Layout.Rows.GetFilteredInNonGroupByRows

                                                If row.Hidden = True Then Continue For

                                                Dim SourceRow As DataRow = CType(row.ListObject.row, DataRow)
                                                Dim NewRow As Data.DataRow = TargetTable.NewRow

                                                ' Copied by name, so each target column must exist
                                                ' in the source table.
                                                For Each Column As Data.DataColumn In TargetTable.Columns
                                                    If TargetTable.Columns.Contains(Column.ColumnName) = True Then
                                                        NewRow(Column.ColumnName) = SourceRow.Item(Column.ColumnName)
                                                    End If
                                                Next

                                                TargetTable.Rows.Add(NewRow)

                                            Next
                                        End If
                                    End If


                                Else
                                    ' Summary builds need the source grid grouped; otherwise
                                    ' CreateSummaryDataset shows its message and leaves this
                                    ' collection without data.
                                    If MyAnalysisDataCollection.DerivedType = AnalysisDataCollection.enumDerivedType.Summary Then
                                        Me.CreateSummaryDataset(MyAnalysisDataCollection, MyAnalysisDataCollection2)
                                    Else
                                        Me.CreateNewDataset(MyAnalysisDataCollection, MyAnalysisDataCollection2)
                                    End If

                                End If

                                Exit For
                            End If
                        Next MyAnalysisDataCollection2

                    End If
                Next

                ' After the derived sets are refilled, each grid, sources included, gets back its
                ' own saved sort and grouping in place of the one applied above.
                For Each myAnalysisDataCollection As AnalysisDataCollection In Me.AnalysisDataCollections.Values
                    myAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).SortedColumns.Clear()

                    For Each SavedCollumn As AnalysisDataCollection.DataCollectionColumn In myAnalysisDataCollection.SavedDataCollectionColumns
                        Dim HiddenGroupByColumn As Boolean
                        Dim SortIndicator As Integer
                        HiddenGroupByColumn = SavedCollumn.IsGroupByColumn
                        SortIndicator = SavedCollumn.SortIndicator

                        ' CInt(True) is -1 in Visual Basic, so the Or is nonzero when the column
                        ' is grouped or sorted: grouped with indicator 0 gives -1, ungrouped with
                        ' indicator 1 gives 1, and ungrouped with indicator 0 gives 0 and is
                        ' skipped.
                        If (CInt(HiddenGroupByColumn) Or SortIndicator) Then
                            myAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).SortedColumns.Add(SavedCollumn.Key, SavedCollumn.SortIndicator = 2, SavedCollumn.IsGroupByColumn)
                        End If

                    Next

                Next

            End If

            ' Only while loading a file are the saved hidden state, width and caption applied, and
            ' each saved Key must name a band 0 column. The band's summaries are then replaced by
            ' the saved ones.
            If DeSerialisingAWorkspace = True Then

                For Each MyAnalysisDataCollection As AnalysisDataCollection In Me.AnalysisDataCollections.Values
                    For Each SavedCollumn As AnalysisDataCollection.DataCollectionColumn In MyAnalysisDataCollection.SavedDataCollectionColumns

                        MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(SavedCollumn.Key).Hidden = SavedCollumn.Hidden
                        MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(SavedCollumn.Key).Width = SavedCollumn.Width
                        MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(SavedCollumn.Key).Header.Caption = SavedCollumn.Caption

                    Next

                    MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Summaries.Clear()
                    For Each DataCollectionSummary As AnalysisDataCollection.DataCollectionSummary In MyAnalysisDataCollection.DataCollectionSummarys
                        MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Summaries.Add(CType(DataCollectionSummary.SummaryType, Infragistics.Win.UltraWinGrid.SummaryType), MyAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns(DataCollectionSummary.SourceColumnKey))
                    Next

                Next

            End If

            'General resetting settings
            AnalysisBase.Console.StatusBar.Panels.Item("Process").Text = "Completed"
            AnalysisBase.Console.StatusBar.Panels.Item("ProgressBar").ProgressBarInfo.Value = 0
            AnalysisBase.Console.LoadingCircle.Active = False
            ' Cleared on both outcomes, so the next data read records the grid's columns instead
            ' of applying saved ones.
            DeSerialisingAWorkspace = False

        Else

            'Process Failed Reset settings
            AnalysisBase.Console.StatusBar.Panels.Item("Process").Text = "Failed"
            AnalysisBase.Console.StatusBar.Panels.Item("ProgressBar").ProgressBarInfo.Value = 0
            AnalysisBase.Console.LoadingCircle.Active = False
            DeSerialisingAWorkspace = False

        End If

    End Sub

#End Region

End Class
