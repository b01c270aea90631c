' Keeps a local SQLite copy of teacher contract year rows, each with 53 weekly hour columns, in
' step with a remote service, and reads that copy back as lookup models. Every sync and lookup
' method first calls ValidateLocalTable, which creates or rebuilds tblTeacherContractYear (or its
' Master variant) when the version recorded in tblSyncTables differs from the client version. It
' then records the table name in LocalDatabase.ValidatedObjectList so later calls skip the check.
' The Get and Update methods only build URL segments or pass models to remote helpers. The sync
' methods write server rows locally by update-or-insert, hard delete or archive flag, and the
' lookup methods build SELECT text from LookupSQL, drop archived rows and map each row through
' ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports System.Text

''' <summary>
''' Per-entity glue: remote calls go through helpers such as GetAsync, UpdateListAsync and
''' GetToSyncAsync, and local storage goes through LocalDatabase and its shared connection.
''' </summary>
Public Class TeacherContractYearProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Sets no state of its own; APIKey keeps whatever value it has unless assigned later.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the APIKey property, which is declared outside this class; nothing else is
    ''' initialised here.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns Success with ReplyObject True when the table was already valid or was validated
    ''' earlier through ValidatedObjectList, and ReplyObject False when this call had to create or
    ''' rebuild it. Any failing step returns Success False with that step's error and leaves the
    ''' name out of ValidatedObjectList, so the next call repeats the whole check.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Starts optimistic: ReplyObject stays True unless the rebuild branch runs.
        Dim ret As New ServerObjectReplyContext(Of Boolean) With {
        .ReplyObject = True}

        ' Table name rule repeated in every local method below: the base name, plus Master when
        ' the flag is set, e.g. tblTeacherContractYearMaster. A rename must be made in all of
        ' them.
        Dim localTableName As String = "tblTeacherContractYear"
        ' The Master variant is a separate physical table with its own indexes and its own
        ' tblSyncTables row.
        If UseMasterDatabase Then
            localTableName &= "Master"
        End If
        ' Names already in ValidatedObjectList skip all database work; the normal and Master
        ' tables are tracked separately because their names differ.
        If Not LocalDatabase.ValidatedObjectList.Contains(localTableName) Then

            ' Schema version this code creates. The version written into tblSyncTables further
            ' down is also a literal 1, so both must change together with the CREATE statement.
            Dim ClientVersionNo As Integer = 1
            ' Reads the version recorded for this table name; a reply value of -1 is handled
            ' further down as having no row in tblSyncTables yet.
            Dim versionReply = LocalDatabase.GetLocalObjectVersionNo(localTableName)
            If Not versionReply.Success Then
                ' Converts the version reply's failure into this method's reply type, with
                ' ReplyObject False.
                Return versionReply.AsServerObjectReplyContext(False)
            End If
            ' Existence is checked separately because the version row and the table can disagree:
            ' a version row of 1 with the table missing still forces a create.
            Dim tableExistsReply = LocalDatabase.TableExists(localTableName)
            If Not tableExistsReply.Success Then
                Return tableExistsReply
            End If
            ' Rebuild when the stored version differs, including -1, or when the table is absent.
            ' Example: stored 1 with the table present skips the block and only records the name;
            ' stored 0 drops and recreates the table, discarding its local rows.
            If versionReply.ReplyObject <> ClientVersionNo _
            OrElse Not tableExistsReply.ReplyObject Then
                ' Starts as a fresh reply; it is only replaced when a drop actually runs.
                Dim dropReply As New ServerReplyContext
                ' Only a present table is dropped. Without the drop, the CREATE TABLE below, which
                ' has no IF NOT EXISTS, would fail on the existing name.
                If tableExistsReply.ReplyObject Then
                    dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & localTableName)
                    If Not dropReply.Success Then
                        ret.Success = False : ret.ErrorContext = dropReply.ErrorContext
                        Return ret
                    End If
                End If

                ' Column order here does not matter to the code below: the sync INSERT names its
                ' columns and ReadLookup reads by name.
                Dim sqlCreate As New StringBuilder
                ' The table name is concatenated into the DDL, so the normal and Master tables get
                ' identical schemas.
                sqlCreate.AppendLine("CREATE TABLE " & localTableName & "(")
                ' Ids are stored as text, written with Guid.ToString and read back with
                ' Guid.Parse. The primary key is what lets the sync existence check and the
                ' single-item lookup see at most one row.
                sqlCreate.AppendLine("  [TeacherContractYear] [text]  Not NULL Primary Key, ")
                sqlCreate.AppendLine("  [TeacherContract] [text]  Not NULL, ")
                sqlCreate.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                ' SQLite gives tinyint and smallint integer affinity without limiting values to
                ' the byte or short ranges their names suggest.
                sqlCreate.AppendLine("  [ContractedWeeks] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [UnprogrammedHours] [smallint]  Not NULL, ")
                sqlCreate.AppendLine("  [ContactHours] [smallint]  Not NULL, ")
                sqlCreate.AppendLine("  [OtherDirectedHours] [smallint]  Not NULL, ")
                ' Fifty-three week columns follow; the same 53 names repeat in ReadLookup and in
                ' both sync statements, so all four places must change together.
                sqlCreate.AppendLine("  [Week1Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week2Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week3Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week4Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week5Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week6Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week7Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week8Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week9Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week10Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week11Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week12Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week13Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week14Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week15Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week16Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week17Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week18Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week19Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week20Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week21Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week22Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week23Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week24Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week25Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week26Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week27Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week28Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week29Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week30Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week31Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week32Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week33Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week34Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week35Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week36Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week37Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week38Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week39Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week40Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week41Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week42Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week43Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week44Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week45Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week46Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week47Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week48Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week49Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week50Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week51Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week52Hours] [tinyint]  Not NULL, ")
                sqlCreate.AppendLine("  [Week53Hours] [tinyint]  Not NULL, ")
                ' RecordDeleted is the archive flag: lookups keep only rows where it is 0, the
                ' sync insert writes 0, and the delete paths that are not in sync set it to 1.
                sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The two time columns are the only nullable ones; the sync writer stores them as
                ' minute-precision text or NULL.
                sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' Each failing DDL step returns at once. The version row is written only after the
                ' table and both indexes exist, so a half-built table keeps the old version and is
                ' dropped and rebuilt on the next attempt.
                Dim createReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
                If Not createReply.Success Then
                    ret.Success = False : ret.ErrorContext = createReply.ErrorContext
                    Return ret
                End If

                ' A new builder is used per statement so each ExecuteLocalSQL call receives a
                ' single statement.
                sqlCreate = New StringBuilder
                ' Backs the AcademicYear filter in TeacherContractYearLookupByAcademicYearAsync.
                ' The index name is derived from the table name because SQLite index names share
                ' one namespace, so the normal and Master tables need distinct names.
                sqlCreate.AppendLine("CREATE INDEX " & localTableName & "_AcademicYear On " & localTableName & " (AcademicYear)")
                createReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
                If Not createReply.Success Then
                    ret.Success = False : ret.ErrorContext = createReply.ErrorContext
                    Return ret
                End If
                sqlCreate = New StringBuilder
                ' Backs the TeacherContract filter and the default lookup sort order.
                sqlCreate.AppendLine("CREATE INDEX " & localTableName & "_TeacherContract On " & localTableName & " (TeacherContract)")

                createReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
                If Not createReply.Success Then
                    ret.Success = False : ret.ErrorContext = createReply.ErrorContext
                    Return ret
                End If

                ' -1 means there is no tblSyncTables row for this name, so one is inserted with
                ' version 1. The positional VALUES list needs tblSyncTables to have exactly these
                ' two columns in name-then-version order.
                If versionReply.ReplyObject = -1 Then
                    createReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & localTableName & "',1)")
                    If Not createReply.Success Then
                        ret.Success = False : ret.ErrorContext = createReply.ErrorContext
                        Return ret
                    End If
                Else
                    ' Any other stored value, including a higher one, is overwritten with 1.
                    createReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & localTableName & "'")
                    If Not createReply.Success Then
                        ret.Success = False : ret.ErrorContext = createReply.ErrorContext
                        Return ret
                    End If
                End If
                ' Tells callers the table was just created and is empty;
                ' GetTeacherContractYearToSyncAsync forwards this flag to GetToSyncAsync.
                ret.ReplyObject = False
            End If

            ' Reached both after a rebuild and when nothing needed changing, so the check runs
            ' once per table name for as long as the list holds it.
            LocalDatabase.ValidatedObjectList.Add(localTableName)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so it works with any SELECT
    ''' returning these columns, such as LookupSQL's Select *. The three id columns go through CStr
    ''' and Guid.Parse, so a NULL or malformed id throws. Numeric columns are assigned from Object
    ''' by implicit conversion, and the archive and time columns are not read. Every caller wraps it
    ''' in a Try, so a throw becomes a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherContractYearModel
        Dim ret As New LKTeacherContractYearModel With {
        .TeacherContractYear = Guid.Parse(CStr(sdr("TeacherContractYear"))),
        .TeacherContract = Guid.Parse(CStr(sdr("TeacherContract"))),
        .AcademicYear = Guid.Parse(CStr(sdr("AcademicYear"))),
        .ContractedWeeks = sdr("ContractedWeeks"),
        .UnprogrammedHours = sdr("UnprogrammedHours"),
        .ContactHours = sdr("ContactHours"),
        .OtherDirectedHours = sdr("OtherDirectedHours"),
        .Week1Hours = sdr("Week1Hours"),
        .Week2Hours = sdr("Week2Hours"),
        .Week3Hours = sdr("Week3Hours"),
        .Week4Hours = sdr("Week4Hours"),
        .Week5Hours = sdr("Week5Hours"),
        .Week6Hours = sdr("Week6Hours"),
        .Week7Hours = sdr("Week7Hours"),
        .Week8Hours = sdr("Week8Hours"),
        .Week9Hours = sdr("Week9Hours"),
        .Week10Hours = sdr("Week10Hours"),
        .Week11Hours = sdr("Week11Hours"),
        .Week12Hours = sdr("Week12Hours"),
        .Week13Hours = sdr("Week13Hours"),
        .Week14Hours = sdr("Week14Hours"),
        .Week15Hours = sdr("Week15Hours"),
        .Week16Hours = sdr("Week16Hours"),
        .Week17Hours = sdr("Week17Hours"),
        .Week18Hours = sdr("Week18Hours"),
        .Week19Hours = sdr("Week19Hours"),
        .Week20Hours = sdr("Week20Hours"),
        .Week21Hours = sdr("Week21Hours"),
        .Week22Hours = sdr("Week22Hours"),
        .Week23Hours = sdr("Week23Hours"),
        .Week24Hours = sdr("Week24Hours"),
        .Week25Hours = sdr("Week25Hours"),
        .Week26Hours = sdr("Week26Hours"),
        .Week27Hours = sdr("Week27Hours"),
        .Week28Hours = sdr("Week28Hours"),
        .Week29Hours = sdr("Week29Hours"),
        .Week30Hours = sdr("Week30Hours"),
        .Week31Hours = sdr("Week31Hours"),
        .Week32Hours = sdr("Week32Hours"),
        .Week33Hours = sdr("Week33Hours"),
        .Week34Hours = sdr("Week34Hours"),
        .Week35Hours = sdr("Week35Hours"),
        .Week36Hours = sdr("Week36Hours"),
        .Week37Hours = sdr("Week37Hours"),
        .Week38Hours = sdr("Week38Hours"),
        .Week39Hours = sdr("Week39Hours"),
        .Week40Hours = sdr("Week40Hours"),
        .Week41Hours = sdr("Week41Hours"),
        .Week42Hours = sdr("Week42Hours"),
        .Week43Hours = sdr("Week43Hours"),
        .Week44Hours = sdr("Week44Hours"),
        .Week45Hours = sdr("Week45Hours"),
        .Week46Hours = sdr("Week46Hours"),
        .Week47Hours = sdr("Week47Hours"),
        .Week48Hours = sdr("Week48Hours"),
        .Week49Hours = sdr("Week49Hours"),
        .Week50Hours = sdr("Week50Hours"),
        .Week51Hours = sdr("Week51Hours"),
        .Week52Hours = sdr("Week52Hours"),
        .Week53Hours = sdr("Week53Hours")}


        Return ret
    End Function

    ''' <summary>
    ''' Returns the bare SELECT with no WHERE clause, and each caller appends its own " where ..."
    ''' text. For example, UseMasterDatabase True gives Select * from tblTeacherContractYearMaster.
    ''' It does not validate the table itself.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim localTableName As String = "tblTeacherContractYear"
        If UseMasterDatabase Then
            localTableName &= "Master"
        End If
        ' The leading space callers put before "where" is required because nothing is appended
        ' after the table name here.
        Return "Select * from " & localTableName & ""
    End Function

#Region " Get Single "

    ''' <summary>
    ''' Fetches one record from the remote service, not the local table. The Guid formats in its
    ''' default hyphenated form, giving TeacherContractYear=&lt;guid&gt;, and GetAsync receives the
    ''' controller name plus this segment.
    ''' </summary>
    Public Async Function GetTeacherContractYearAsync(TeacherContractYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TeacherContractYearModel))
        '/ URL Segment
        Dim urlSegment As String = String.Format("TeacherContractYear={0}", TeacherContractYear)
        '/ Return
        Return Await GetAsync(Of TeacherContractYearModel)("TeacherContractYear", urlSegment, UseMaster).ConfigureAwait(False)
    End Function
#End Region
#Region " Get List "
    ''' <summary>
    ''' Remote paged list. Booleans format as True or False and integers as decimal, so a typical
    ''' segment is IncludeArchive=False&amp;Offset=0&amp;Take=100. The paging values are passed
    ''' through without checks.
    ''' </summary>
    Public Async Function GetTeacherContractYearListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer,
                                                     Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractYearModel))
        '/ Arguments
        Dim urlSegment As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        '/ Return
        Return Await GetListAsync(Of TeacherContractYearModel)("TeacherContractYear/GetTeacherContractYearListAsync", urlSegment, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Remote list filtered by academic year; unlike the Lookup methods it never reads the local
    ''' table, so it needs no ValidateLocalTable call.
    ''' </summary>
    Public Async Function GetTeacherContractYearByAcademicYearAsync(AcademicYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractYearModel))
        '/ URL Segment
        Dim urlSegment As String = String.Format("AcademicYear={0}", AcademicYear)
        '/ Return
        Return Await GetListAsync(Of TeacherContractYearModel)("TeacherContractYear/GetTeacherContractYearByAcademicYearAsync", urlSegment, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Remote list filtered by teacher contract, with the same shape as the academic year variant.
    ''' </summary>
    Public Async Function GetTeacherContractYearByTeacherContractAsync(TeacherContract As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractYearModel))
        '/ URL Segment
        Dim urlSegment As String = String.Format("TeacherContract={0}", TeacherContract)
        '/ Return
        Return Await GetListAsync(Of TeacherContractYearModel)("TeacherContractYear/GetTeacherContractYearByTeacherContractAsync", urlSegment, UseMaster).ConfigureAwait(False)
    End Function
#End Region
#Region " Update "
    ''' <summary>
    ''' Sends one model to the service. Only on success does it call AcceptAllChanges to reset the
    ''' model's change tracking; on failure the model keeps its pending changes for a retry.
    ''' </summary>
    Public Async Function UpdateTeacherContractYearAsync(TeacherContractYearModel As TeacherContractYearModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        '/ Return
        Dim ret = Await UpdateAsync(Of TeacherContractYearModel)("TeacherContractYear", TeacherContractYearModel, UseMaster).ConfigureAwait(False)
        If ret.Success Then
            '/ Accept Change
            TeacherContractYearModel.AcceptAllChanges()
        End If
        '/ Return
        Return ret
    End Function
    ''' <summary>
    ''' Sends only changed models in one batch and accepts changes on exactly those. A non-empty
    ''' list with nothing changed still calls UpdateListAsync with an empty list. An empty list
    ''' returns a new ServerReplyContext without a remote call, and a Nothing list throws on Count.
    ''' </summary>
    Public Async Function UpdateTeacherContractYearListAsync(TeacherContractYearModels As List(Of TeacherContractYearModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        '/ Check Any
        If TeacherContractYearModels.Count > 0 Then
            '/ Sync List
            Dim changedModels = TeacherContractYearModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            ' The remote helper receives the filtered copy, not the caller's list.
            Dim ret = Await UpdateListAsync(Of TeacherContractYearModel)("TeacherContractYear", changedModels, UseMaster).ConfigureAwait(False)
            If ret.Success Then
                '/ Accept Changes
                For Each item In changedModels
                    ' Runs only over the sent subset, so models filtered out keep their state
                    ' untouched.
                    item.AcceptAllChanges()
                Next
            End If
            '/ Return
            Return ret
        Else : Return New ServerReplyContext
        End If
    End Function
#End Region

#Region " Sync "
    ''' <summary>
    ''' Ensures the local table exists before asking the server for rows changed since
    ''' LastSyncDateTime, paged by Offset and Take. validationReply.ReplyObject is False when the
    ''' table was just created, and GetToSyncAsync receives it as its second argument.
    ''' </summary>
    Public Async Function GetTeacherContractYearToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer,
                                                            Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTeacherContractYearModel))

        '/ Validate Local Database
        Dim validationReply = ValidateLocalTable(UseMasterDatabase)
        ' A validation failure means no remote request is made at all.
        If validationReply.Success Then
            Return Await GetToSyncAsync(Of syncTeacherContractYearModel)("TeacherContractYear", validationReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            '/ Return
            Dim ret As New ServerLKModelListReplyContext(Of syncTeacherContractYearModel)
            ' Wraps the validation error in the list reply type; the second argument is an empty
            ' string.
            ret.SetError(validationReply.ErrorContext, "")
            Return ret
        End If

    End Function
    ''' <summary>
    ''' One model becomes a one-item list, so single and batch writes share the same path and error
    ''' rules.
    ''' </summary>
    Public Async Function UpdateTeacherContractYearToSyncAsync(RecordInSync As Boolean, syncTeacherContractYearModel As syncTeacherContractYearModel,
                                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        '/ Return
        Return Await UpdateTeacherContractYearListToSyncAsync(RecordInSync, New List(Of syncTeacherContractYearModel) From {syncTeacherContractYearModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Writes server rows into the local table one at a time, updating rows whose
    ''' TeacherContractYear already exists and inserting the rest. RecordInSync True marks rows as
    ''' matching the server: ModifiedDateTime NULL and LastSyncDateTime now. False marks them as
    ''' local edits: ModifiedDateTime now and LastSyncDateTime taken from the model. The loop stops
    ''' at the first failing row and returns its error.
    ''' </summary>
    Public Async Function UpdateTeacherContractYearListToSyncAsync(RecordInSync As Boolean, syncTeacherContractYearModels As List(Of syncTeacherContractYearModel),
                                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        '/ Validate Local Table
        Dim TableExistsReply = ValidateLocalTable(UseMasterDatabase)

        ' On a validation failure nothing is written and the error is returned as a plain reply.
        If TableExistsReply.Success Then

            Dim localTableName As String = "tblTeacherContractYear"
            If UseMasterDatabase Then
                localTableName &= "Master"
            End If


            ' The three commands are built once and reused for every model, with parameters
            ' cleared per row; the Finally block disposes them.
            Dim Check As New SqliteCommand(String.Format("Select [TeacherContractYear] from {0} where TeacherContractYear = @TeacherContractYear", localTableName), LocalDatabase.LocalDatabaseConnection)
            Check.CommandType = Data.CommandType.Text

            ' The SET list leaves RecordDeleted out, so an update keeps whatever archive flag the
            ' row already has.
            Dim coupdate As New SqliteCommand(String.Format("Update {0} Set [TeacherContractYear] = @TeacherContractYear,[TeacherContract] = @TeacherContract,[AcademicYear] = @AcademicYear,[ContractedWeeks] = @ContractedWeeks,[UnprogrammedHours] = @UnprogrammedHours,[ContactHours] = @ContactHours,[OtherDirectedHours] = @OtherDirectedHours,[Week1Hours] = @Week1Hours,[Week2Hours] = @Week2Hours,[Week3Hours] = @Week3Hours,[Week4Hours] = @Week4Hours,[Week5Hours] = @Week5Hours,[Week6Hours] = @Week6Hours,[Week7Hours] = @Week7Hours,[Week8Hours] = @Week8Hours,[Week9Hours] = @Week9Hours,[Week10Hours] = @Week10Hours,[Week11Hours] = @Week11Hours,[Week12Hours] = @Week12Hours,[Week13Hours] = @Week13Hours,[Week14Hours] = @Week14Hours,[Week15Hours] = @Week15Hours,[Week16Hours] = @Week16Hours,[Week17Hours] = @Week17Hours,[Week18Hours] = @Week18Hours,[Week19Hours] = @Week19Hours,[Week20Hours] = @Week20Hours,[Week21Hours] = @Week21Hours,[Week22Hours] = @Week22Hours,[Week23Hours] = @Week23Hours,[Week24Hours] = @Week24Hours,[Week25Hours] = @Week25Hours,[Week26Hours] = @Week26Hours,[Week27Hours] = @Week27Hours,[Week28Hours] = @Week28Hours,[Week29Hours] = @Week29Hours,[Week30Hours] = @Week30Hours,[Week31Hours] = @Week31Hours,[Week32Hours] = @Week32Hours,[Week33Hours] = @Week33Hours,[Week34Hours] = @Week34Hours,[Week35Hours] = @Week35Hours,[Week36Hours] = @Week36Hours,[Week37Hours] = @Week37Hours,[Week38Hours] = @Week38Hours,[Week39Hours] = @Week39Hours,[Week40Hours] = @Week40Hours,[Week41Hours] = @Week41Hours,[Week42Hours] = @Week42Hours,[Week43Hours] = @Week43Hours,[Week44Hours] = @Week44Hours,[Week45Hours] = @Week45Hours,[Week46Hours] = @Week46Hours,[Week47Hours] = @Week47Hours,[Week48Hours] = @Week48Hours,[Week49Hours] = @Week49Hours,[Week50Hours] = @Week50Hours,[Week51Hours] = @Week51Hours,[Week52Hours] = @Week52Hours,[Week53Hours] = @Week53Hours,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherContractYear]= @TeacherContractYear", localTableName), LocalDatabase.LocalDatabaseConnection)
            coupdate.CommandType = Data.CommandType.Text

            ' The named column list means CREATE column order does not matter; new rows always get
            ' RecordDeleted 0.
            Dim coupsert As New SqliteCommand(String.Format("Insert into {0}([TeacherContractYear],[TeacherContract],[AcademicYear],[ContractedWeeks],[UnprogrammedHours],[ContactHours],[OtherDirectedHours],[Week1Hours],[Week2Hours],[Week3Hours],[Week4Hours],[Week5Hours],[Week6Hours],[Week7Hours],[Week8Hours],[Week9Hours],[Week10Hours],[Week11Hours],[Week12Hours],[Week13Hours],[Week14Hours],[Week15Hours],[Week16Hours],[Week17Hours],[Week18Hours],[Week19Hours],[Week20Hours],[Week21Hours],[Week22Hours],[Week23Hours],[Week24Hours],[Week25Hours],[Week26Hours],[Week27Hours],[Week28Hours],[Week29Hours],[Week30Hours],[Week31Hours],[Week32Hours],[Week33Hours],[Week34Hours],[Week35Hours],[Week36Hours],[Week37Hours],[Week38Hours],[Week39Hours],[Week40Hours],[Week41Hours],[Week42Hours],[Week43Hours],[Week44Hours],[Week45Hours],[Week46Hours],[Week47Hours],[Week48Hours],[Week49Hours],[Week50Hours],[Week51Hours],[Week52Hours],[Week53Hours],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherContractYear,@TeacherContract,@AcademicYear,@ContractedWeeks,@UnprogrammedHours,@ContactHours,@OtherDirectedHours,@Week1Hours,@Week2Hours,@Week3Hours,@Week4Hours,@Week5Hours,@Week6Hours,@Week7Hours,@Week8Hours,@Week9Hours,@Week10Hours,@Week11Hours,@Week12Hours,@Week13Hours,@Week14Hours,@Week15Hours,@Week16Hours,@Week17Hours,@Week18Hours,@Week19Hours,@Week20Hours,@Week21Hours,@Week22Hours,@Week23Hours,@Week24Hours,@Week25Hours,@Week26Hours,@Week27Hours,@Week28Hours,@Week29Hours,@Week30Hours,@Week31Hours,@Week32Hours,@Week33Hours,@Week34Hours,@Week35Hours,@Week36Hours,@Week37Hours,@Week38Hours,@Week39Hours,@Week40Hours,@Week41Hours,@Week42Hours,@Week43Hours,@Week44Hours,@Week45Hours,@Week46Hours,@Week47Hours,@Week48Hours,@Week49Hours,@Week50Hours,@Week51Hours,@Week52Hours,@Week53Hours,@ModifiedDateTime,@LastSyncDateTime,0)", localTableName), LocalDatabase.LocalDatabaseConnection)
            coupsert.CommandType = Data.CommandType.Text

            Dim ret As New ServerReplyContext

            Try

                ' Models are processed in list order. A duplicate id later in the list finds the
                ' earlier row and takes the update branch.
                For Each model As syncTeacherContractYearModel In syncTeacherContractYearModels
                    Dim Exists As Boolean = False
                    ' On a new database every row takes the insert branch without the existence
                    ' query. A row already present would then fail the insert on the primary key
                    ' and stop the batch.
                    If Not LocalDatabase.IsNewDatabase Then
                        Check.Parameters.Clear()
                        ' Ids are compared as Guid.ToString text, the same form the writes below
                        ' use.
                        Check.Parameters.AddWithValue("@TeacherContractYear", model.TeacherContractYear.ToString)
                        Try
                            Using sdr = Await Check.ExecuteReaderAsync()
                                ' Any returned row sets Exists; the primary key allows at most
                                ' one.
                                Do While sdr.Read
                                    Exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ' A failing existence query returns immediately with the command text
                            ' attached. Rows written for earlier models stay written, and the
                            ' Finally block still disposes the commands.
                            ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Check) : Return ret
                        End Try
                    End If

                    ' Update and insert bind the same values; only the statement differs.
                    If Exists Then
                        '/ Update
                        coupdate.Parameters.Clear()
                        Try
                            ' Parameters are bound by name, so their order does not have to match
                            ' the SET list.
                            coupdate.Parameters.AddWithValue("@TeacherContractYear", model.TeacherContractYear.ToString)
                            coupdate.Parameters.AddWithValue("@TeacherContract", model.TeacherContract.ToString)
                            coupdate.Parameters.AddWithValue("@AcademicYear", model.AcademicYear.ToString)
                            coupdate.Parameters.AddWithValue("@ContractedWeeks", model.ContractedWeeks)
                            coupdate.Parameters.AddWithValue("@UnprogrammedHours", model.UnprogrammedHours)
                            coupdate.Parameters.AddWithValue("@ContactHours", model.ContactHours)
                            coupdate.Parameters.AddWithValue("@OtherDirectedHours", model.OtherDirectedHours)
                            coupdate.Parameters.AddWithValue("@Week1Hours", model.Week1Hours)
                            coupdate.Parameters.AddWithValue("@Week2Hours", model.Week2Hours)
                            coupdate.Parameters.AddWithValue("@Week3Hours", model.Week3Hours)
                            coupdate.Parameters.AddWithValue("@Week4Hours", model.Week4Hours)
                            coupdate.Parameters.AddWithValue("@Week5Hours", model.Week5Hours)
                            coupdate.Parameters.AddWithValue("@Week6Hours", model.Week6Hours)
                            coupdate.Parameters.AddWithValue("@Week7Hours", model.Week7Hours)
                            coupdate.Parameters.AddWithValue("@Week8Hours", model.Week8Hours)
                            coupdate.Parameters.AddWithValue("@Week9Hours", model.Week9Hours)
                            coupdate.Parameters.AddWithValue("@Week10Hours", model.Week10Hours)
                            coupdate.Parameters.AddWithValue("@Week11Hours", model.Week11Hours)
                            coupdate.Parameters.AddWithValue("@Week12Hours", model.Week12Hours)
                            coupdate.Parameters.AddWithValue("@Week13Hours", model.Week13Hours)
                            coupdate.Parameters.AddWithValue("@Week14Hours", model.Week14Hours)
                            coupdate.Parameters.AddWithValue("@Week15Hours", model.Week15Hours)
                            coupdate.Parameters.AddWithValue("@Week16Hours", model.Week16Hours)
                            coupdate.Parameters.AddWithValue("@Week17Hours", model.Week17Hours)
                            coupdate.Parameters.AddWithValue("@Week18Hours", model.Week18Hours)
                            coupdate.Parameters.AddWithValue("@Week19Hours", model.Week19Hours)
                            coupdate.Parameters.AddWithValue("@Week20Hours", model.Week20Hours)
                            coupdate.Parameters.AddWithValue("@Week21Hours", model.Week21Hours)
                            coupdate.Parameters.AddWithValue("@Week22Hours", model.Week22Hours)
                            coupdate.Parameters.AddWithValue("@Week23Hours", model.Week23Hours)
                            coupdate.Parameters.AddWithValue("@Week24Hours", model.Week24Hours)
                            coupdate.Parameters.AddWithValue("@Week25Hours", model.Week25Hours)
                            coupdate.Parameters.AddWithValue("@Week26Hours", model.Week26Hours)
                            coupdate.Parameters.AddWithValue("@Week27Hours", model.Week27Hours)
                            coupdate.Parameters.AddWithValue("@Week28Hours", model.Week28Hours)
                            coupdate.Parameters.AddWithValue("@Week29Hours", model.Week29Hours)
                            coupdate.Parameters.AddWithValue("@Week30Hours", model.Week30Hours)
                            coupdate.Parameters.AddWithValue("@Week31Hours", model.Week31Hours)
                            coupdate.Parameters.AddWithValue("@Week32Hours", model.Week32Hours)
                            coupdate.Parameters.AddWithValue("@Week33Hours", model.Week33Hours)
                            coupdate.Parameters.AddWithValue("@Week34Hours", model.Week34Hours)
                            coupdate.Parameters.AddWithValue("@Week35Hours", model.Week35Hours)
                            coupdate.Parameters.AddWithValue("@Week36Hours", model.Week36Hours)
                            coupdate.Parameters.AddWithValue("@Week37Hours", model.Week37Hours)
                            coupdate.Parameters.AddWithValue("@Week38Hours", model.Week38Hours)
                            coupdate.Parameters.AddWithValue("@Week39Hours", model.Week39Hours)
                            coupdate.Parameters.AddWithValue("@Week40Hours", model.Week40Hours)
                            coupdate.Parameters.AddWithValue("@Week41Hours", model.Week41Hours)
                            coupdate.Parameters.AddWithValue("@Week42Hours", model.Week42Hours)
                            coupdate.Parameters.AddWithValue("@Week43Hours", model.Week43Hours)
                            coupdate.Parameters.AddWithValue("@Week44Hours", model.Week44Hours)
                            coupdate.Parameters.AddWithValue("@Week45Hours", model.Week45Hours)
                            coupdate.Parameters.AddWithValue("@Week46Hours", model.Week46Hours)
                            coupdate.Parameters.AddWithValue("@Week47Hours", model.Week47Hours)
                            coupdate.Parameters.AddWithValue("@Week48Hours", model.Week48Hours)
                            coupdate.Parameters.AddWithValue("@Week49Hours", model.Week49Hours)
                            coupdate.Parameters.AddWithValue("@Week50Hours", model.Week50Hours)
                            coupdate.Parameters.AddWithValue("@Week51Hours", model.Week51Hours)
                            coupdate.Parameters.AddWithValue("@Week52Hours", model.Week52Hours)
                            coupdate.Parameters.AddWithValue("@Week53Hours", model.Week53Hours)

                            ' Timestamps are text in yyyy-MM-dd HH:mm form from local time.
                            ' Seconds are dropped, so two writes within the same minute store the
                            ' same value.
                            If RecordInSync Then
                                coupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                coupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                coupdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                ' For a local edit, the previous sync time is carried over from
                                ' the model instead of being reset to now.
                                coupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                            End If
                            Await coupdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' Exit For ends the batch at this row, so later models are not
                            ' written; ret already holds the failure.
                            ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(coupdate) : Exit For
                        End Try
                    Else
                        '/ Insert
                        coupsert.Parameters.Clear()
                        Try
                            ' Same bindings as the update branch; both lists must be kept in step
                            ' when a column is added.
                            coupsert.Parameters.AddWithValue("@TeacherContractYear", model.TeacherContractYear.ToString)
                            coupsert.Parameters.AddWithValue("@TeacherContract", model.TeacherContract.ToString)
                            coupsert.Parameters.AddWithValue("@AcademicYear", model.AcademicYear.ToString)
                            coupsert.Parameters.AddWithValue("@ContractedWeeks", model.ContractedWeeks)
                            coupsert.Parameters.AddWithValue("@UnprogrammedHours", model.UnprogrammedHours)
                            coupsert.Parameters.AddWithValue("@ContactHours", model.ContactHours)
                            coupsert.Parameters.AddWithValue("@OtherDirectedHours", model.OtherDirectedHours)
                            coupsert.Parameters.AddWithValue("@Week1Hours", model.Week1Hours)
                            coupsert.Parameters.AddWithValue("@Week2Hours", model.Week2Hours)
                            coupsert.Parameters.AddWithValue("@Week3Hours", model.Week3Hours)
                            coupsert.Parameters.AddWithValue("@Week4Hours", model.Week4Hours)
                            coupsert.Parameters.AddWithValue("@Week5Hours", model.Week5Hours)
                            coupsert.Parameters.AddWithValue("@Week6Hours", model.Week6Hours)
                            coupsert.Parameters.AddWithValue("@Week7Hours", model.Week7Hours)
                            coupsert.Parameters.AddWithValue("@Week8Hours", model.Week8Hours)
                            coupsert.Parameters.AddWithValue("@Week9Hours", model.Week9Hours)
                            coupsert.Parameters.AddWithValue("@Week10Hours", model.Week10Hours)
                            coupsert.Parameters.AddWithValue("@Week11Hours", model.Week11Hours)
                            coupsert.Parameters.AddWithValue("@Week12Hours", model.Week12Hours)
                            coupsert.Parameters.AddWithValue("@Week13Hours", model.Week13Hours)
                            coupsert.Parameters.AddWithValue("@Week14Hours", model.Week14Hours)
                            coupsert.Parameters.AddWithValue("@Week15Hours", model.Week15Hours)
                            coupsert.Parameters.AddWithValue("@Week16Hours", model.Week16Hours)
                            coupsert.Parameters.AddWithValue("@Week17Hours", model.Week17Hours)
                            coupsert.Parameters.AddWithValue("@Week18Hours", model.Week18Hours)
                            coupsert.Parameters.AddWithValue("@Week19Hours", model.Week19Hours)
                            coupsert.Parameters.AddWithValue("@Week20Hours", model.Week20Hours)
                            coupsert.Parameters.AddWithValue("@Week21Hours", model.Week21Hours)
                            coupsert.Parameters.AddWithValue("@Week22Hours", model.Week22Hours)
                            coupsert.Parameters.AddWithValue("@Week23Hours", model.Week23Hours)
                            coupsert.Parameters.AddWithValue("@Week24Hours", model.Week24Hours)
                            coupsert.Parameters.AddWithValue("@Week25Hours", model.Week25Hours)
                            coupsert.Parameters.AddWithValue("@Week26Hours", model.Week26Hours)
                            coupsert.Parameters.AddWithValue("@Week27Hours", model.Week27Hours)
                            coupsert.Parameters.AddWithValue("@Week28Hours", model.Week28Hours)
                            coupsert.Parameters.AddWithValue("@Week29Hours", model.Week29Hours)
                            coupsert.Parameters.AddWithValue("@Week30Hours", model.Week30Hours)
                            coupsert.Parameters.AddWithValue("@Week31Hours", model.Week31Hours)
                            coupsert.Parameters.AddWithValue("@Week32Hours", model.Week32Hours)
                            coupsert.Parameters.AddWithValue("@Week33Hours", model.Week33Hours)
                            coupsert.Parameters.AddWithValue("@Week34Hours", model.Week34Hours)
                            coupsert.Parameters.AddWithValue("@Week35Hours", model.Week35Hours)
                            coupsert.Parameters.AddWithValue("@Week36Hours", model.Week36Hours)
                            coupsert.Parameters.AddWithValue("@Week37Hours", model.Week37Hours)
                            coupsert.Parameters.AddWithValue("@Week38Hours", model.Week38Hours)
                            coupsert.Parameters.AddWithValue("@Week39Hours", model.Week39Hours)
                            coupsert.Parameters.AddWithValue("@Week40Hours", model.Week40Hours)
                            coupsert.Parameters.AddWithValue("@Week41Hours", model.Week41Hours)
                            coupsert.Parameters.AddWithValue("@Week42Hours", model.Week42Hours)
                            coupsert.Parameters.AddWithValue("@Week43Hours", model.Week43Hours)
                            coupsert.Parameters.AddWithValue("@Week44Hours", model.Week44Hours)
                            coupsert.Parameters.AddWithValue("@Week45Hours", model.Week45Hours)
                            coupsert.Parameters.AddWithValue("@Week46Hours", model.Week46Hours)
                            coupsert.Parameters.AddWithValue("@Week47Hours", model.Week47Hours)
                            coupsert.Parameters.AddWithValue("@Week48Hours", model.Week48Hours)
                            coupsert.Parameters.AddWithValue("@Week49Hours", model.Week49Hours)
                            coupsert.Parameters.AddWithValue("@Week50Hours", model.Week50Hours)
                            coupsert.Parameters.AddWithValue("@Week51Hours", model.Week51Hours)
                            coupsert.Parameters.AddWithValue("@Week52Hours", model.Week52Hours)
                            coupsert.Parameters.AddWithValue("@Week53Hours", model.Week53Hours)

                            ' The RecordInSync split matches the update branch exactly, so new and
                            ' existing rows get identical time stamps.
                            If RecordInSync Then
                                coupsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                coupsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                coupsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                coupsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                            End If
                            Await coupsert.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' Same stop-at-first-failure rule as the update branch, with the
                            ' insert command's text attached.
                            ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(coupsert) : Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Catches failures outside the per-row handlers, such as iterating a Nothing list.
                ' The connection string is attached instead of a command text.
                ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Disposal runs on every path, including the early Return inside the loop.
                Check.Dispose()
                coupdate.Dispose()
                coupsert.Dispose()
            End Try

            '/ Return
            Return ret
        Else
            Return TableExistsReply.ToServerReplyContext

        End If

    End Function
    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, so the row stays
    ''' locally but drops out of every lookup. An id that matches nothing still returns the fresh,
    ''' unmodified reply.
    ''' </summary>
    Public Async Function DeleteTeacherContractYearToSyncAsync(RecordInSync As Boolean, TeacherContractYear As Guid,
                                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        '/ Validate Local Table
        Dim TableExistsReply = ValidateLocalTable(UseMasterDatabase)

        If TableExistsReply.Success Then

            Dim localTableName As String = "tblTeacherContractYear"
            If UseMasterDatabase Then
                localTableName &= "Master"
            End If

            Dim ret As New ServerReplyContext

            ' The choice is per call, not per row: the flag applies to the one id given.
            If RecordInSync Then
                Dim cmdDelete As New SqliteCommand("Delete from " & localTableName & " where [TeacherContractYear] = @TeacherContractYear", LocalDatabase.LocalDatabaseConnection)
                Using cmdDelete
                    cmdDelete.CommandType = Data.CommandType.Text
                    cmdDelete.Parameters.AddWithValue("@TeacherContractYear", TeacherContractYear.ToString)
                    Try
                        Await cmdDelete.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' Errors are recorded in the reply rather than thrown, and the method
                        ' falls through to Return ret.
                        ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)

                    End Try
                End Using
            Else
                ' Archiving leaves the time columns as they were; only the flag changes.
                Dim cmdArchive As New SqliteCommand("Update " & localTableName & " Set RecordDeleted = 1 where [TeacherContractYear] = @TeacherContractYear", LocalDatabase.LocalDatabaseConnection)
                Using cmdArchive
                    cmdArchive.CommandType = Data.CommandType.Text
                    cmdArchive.Parameters.AddWithValue("@TeacherContractYear", TeacherContractYear.ToString)
                    Try
                        Await cmdArchive.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdArchive)

                    End Try
                End Using

            End If

            '/ Return
            Return ret

        Else
            Return TableExistsReply.ToServerReplyContext

        End If
    End Function
    ''' <summary>
    ''' Batch form of the delete: all ids go into one IN list, so a single statement covers them,
    ''' with the same RecordInSync split as the single delete.
    ''' </summary>
    Public Async Function DeleteTeacherContractYearListToSyncAsync(RecordInSync As Boolean, syncTeacherContractYearGuids As List(Of Guid),
                                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        '/ Validate Local Table
        Dim TableExistsReply = ValidateLocalTable(UseMasterDatabase)
        If TableExistsReply.Success Then
            '/ Get Table Name
            Dim localTableName As String = "tblTeacherContractYear"
            If UseMasterDatabase Then
                localTableName &= "Master"
            End If
            '/ Build List
            Dim lstofids As String = ""
            ' Builds a comma-separated list of quoted ids in the same ToString form the rows were
            ' written with; two Guids a and b give 'a','b'. An empty list gives In (), which
            ' SQLite accepts and which matches no rows.
            For Each g As Guid In syncTeacherContractYearGuids
                If lstofids <> "" Then lstofids &= ","
                lstofids &= "'" & g.ToString & "'"
            Next
            Dim ret As New ServerReplyContext
            ' A single statement means either all listed rows are affected or the statement fails
            ' and the error is returned.
            If RecordInSync Then
                Dim cmdDelete As New SqliteCommand("Delete from " & localTableName & " where [TeacherContractYear] In (" & lstofids & ")", LocalDatabase.LocalDatabaseConnection)
                Using cmdDelete
                    cmdDelete.CommandType = Data.CommandType.Text
                    Try
                        Await cmdDelete.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                    End Try
                End Using
            Else
                Dim cmdArchive As New SqliteCommand("Update " & localTableName & " Set RecordDeleted = 1 where [TeacherContractYear] In (" & lstofids & ")", LocalDatabase.LocalDatabaseConnection)
                Using cmdArchive
                    cmdArchive.CommandType = Data.CommandType.Text
                    Try
                        Await cmdArchive.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdArchive)
                    End Try
                End Using
            End If

            '/ Return
            Return ret

        Else
            Return TableExistsReply.ToServerReplyContext

        End If
    End Function

#End Region

#Region " Lookup "
    ''' <summary>
    ''' Reads non-archived rows, optionally narrowed by Predicate, which is SQL text inserted as is
    ''' and may qualify columns with the table name. The predicate is wrapped in parentheses so an
    ''' OR inside it cannot bypass the RecordDeleted filter. With no predicate and no configured
    ''' sort, the text is Select * from tblTeacherContractYear where
    ''' tblTeacherContractYear.RecordDeleted = 0 order by tblTeacherContractYear.TeacherContract.
    ''' </summary>
    Public Async Function TeacherContractYearLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractYearModel))
        Dim ret As New ServerLKModelListReplyContext(Of LKTeacherContractYearModel)

        Dim TableExists = ValidateLocalTable(UseMasterDatabase)
        Dim localTableName As String = "tblTeacherContractYear"
        If UseMasterDatabase Then
            localTableName &= "Master"
        End If

        ' The table name is computed before this check but used only inside it.
        If TableExists.Success Then


            Dim sql As String = ""

            ' A non-empty value from GetLookupListSortOrder replaces the default and is appended
            ' verbatim, so it must carry its own order by keywords.
            Dim lodersorts = GetLookupListSortOrder()
            If lodersorts = "" Then lodersorts = "order by " & localTableName & ".TeacherContract"

            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql &= " where " & localTableName & ".RecordDeleted = 0 " & lodersorts
            Else
                sql &= " where (" & Predicate & ") and " & localTableName & ".RecordDeleted = 0 " & lodersorts
            End If

            Dim cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try

                    cmd.CommandType = Data.CommandType.Text
                    ' Each row is mapped with ReadLookup. A throw partway through leaves the
                    ' earlier rows in ModelList while Success becomes False.
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        Do While sdr.Read
                            ret.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                Catch ex As Exception
                    ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' A validation failure copies only the error, and ModelList stays empty.
            ret.Success = False : ret.ErrorContext = TableExists.ErrorContext
        End If

        '/ Return
        Return ret
    End Function
    ''' <summary>
    ''' Single-row lookup by id that excludes archived rows; the Guid's default text form is
    ''' compared with the stored text. If no row matches, Model keeps the reply's initial value and
    ''' Success is not set False, so callers must check Model as well as Success.
    ''' </summary>
    Public Async Function TeacherContractYearLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTeacherContractYearModel))
        Dim ret As New ServerLKModelReplyContext(Of LKTeacherContractYearModel)
        Dim TableExists = ValidateLocalTable(UseMasterDatabase)
        Dim localTableName As String = "tblTeacherContractYear"
        If UseMasterDatabase Then
            localTableName &= "Master"
        End If

        ' The id is formatted into the SQL text rather than bound as a parameter.
        If TableExists.Success Then


            Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TeacherContractYear = '{0}' and " & localTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try

                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        Do While sdr.Read
                            ' The primary key allows at most one row, so the loop assigns once or
                            ' not at all.
                            ret.Model = ReadLookup(sdr)
                        Loop
                    End Using

                Catch ex As Exception
                    ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            '/ Return
            Return New ServerLKModelReplyContext(Of LKTeacherContractYearModel) With {.Success = False, .ErrorContext = TableExists.ErrorContext}
        End If


        '/ Return
        Return ret
    End Function

    ''' <summary>
    ''' Local lookup of non-archived rows for one academic year, served by the AcademicYear index
    ''' created in ValidateLocalTable. String.Format fills the {0} in the built text with the Guid's
    ''' default form, matching how ids are stored. The default sort here is an unqualified order by
    ''' TeacherContract.
    ''' </summary>
    Public Async Function TeacherContractYearLookupByAcademicYearAsync(AcademicYear As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherContractYearModel))
        Dim ret As New ServerModelListReplyContext(Of LKTeacherContractYearModel)

        Dim TableExists = ValidateLocalTable(UseMasterDatabase)
        Dim localTableName As String = "tblTeacherContractYear"
        If UseMasterDatabase Then
            localTableName &= "Master"
        End If

        ' A validation failure skips the query and returns an empty list with the error.
        If TableExists.Success Then


            Dim sql As String = ""

            Dim lodersorts = GetLookupListSortOrder()
            If lodersorts = "" Then lodersorts = "order by TeacherContract"

            sql = LookupSQL(UseMasterDatabase)
            ' Because this text then goes through String.Format, a configured sort clause must not
            ' contain braces.
            sql &= " where AcademicYear = '{0}' and " & localTableName & ".RecordDeleted=0 " & lodersorts

            ' The Guid is passed to String.Format as an object and formats the same way as
            ' ToString.
            Dim cmd As New SqliteCommand(String.Format(sql, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try

                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        Do While sdr.Read
                            ret.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                Catch ex As Exception
                    ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ret.Success = False : ret.ErrorContext = TableExists.ErrorContext
        End If

        '/ Return
        Return ret
    End Function
    ''' <summary>
    ''' Same shape as the academic year lookup, filtered on TeacherContract and served by that
    ''' index. Every returned row shares the filter value, so the default sort by TeacherContract
    ''' leaves the row order to SQLite.
    ''' </summary>
    Public Async Function TeacherContractYearLookupByTeacherContractAsync(TeacherContract As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherContractYearModel))
        Dim ret As New ServerModelListReplyContext(Of LKTeacherContractYearModel)

        Dim TableExists = ValidateLocalTable(UseMasterDatabase)
        Dim localTableName As String = "tblTeacherContractYear"
        If UseMasterDatabase Then
            localTableName &= "Master"
        End If

        ' A validation failure skips the query and returns an empty list with the error.
        If TableExists.Success Then


            Dim sql As String = ""

            Dim lodersorts = GetLookupListSortOrder()
            If lodersorts = "" Then lodersorts = "order by TeacherContract"

            sql = LookupSQL(UseMasterDatabase)
            sql &= " where TeacherContract = '{0}' and " & localTableName & ".RecordDeleted=0 " & lodersorts

            ' The formatted Guid text must match the stored ToString form for rows to be found.
            Dim cmd As New SqliteCommand(String.Format(sql, TeacherContract), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try

                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        Do While sdr.Read
                            ret.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                Catch ex As Exception
                    ret.Success = False : ret.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString) : ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ret.Success = False : ret.ErrorContext = TableExists.ErrorContext
        End If

        '/ Return
        Return ret
    End Function

#End Region

End Class
