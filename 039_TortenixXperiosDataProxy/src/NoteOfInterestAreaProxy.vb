' Keeps a local SQLite table of note-of-interest areas in step with a server and reads lookup
' lists from it. For the service-backed model lists, single models, updates and sync pages, it
' passes a route name and arguments to the base proxy's generic methods. UseMasterDatabase is
' shared state that every local method reads to choose between "tblNoteOfInterestArea" and
' "tblNoteOfInterestAreaMaster", so the two tables are kept and synced independently.
' ValidateLocalTable is meant to run before the local read and write methods, because it is the
' only code here that creates the table. The sync writers treat RecordInSync as the switch between
' data read from the server and data changed locally.
Imports Tortenix.Xperios.Core

Public Class NoteOfInterestAreaProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever the base
    ''' constructor sets.
    ''' </summary>
    Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the Boolean-only
    ''' overload, so the two constructors differ when the caller omits it.
    ''' </summary>
    Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)

        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster

        'DO NOT PUT ASSIGNMENT BEFORE IUseMasterDatabase
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Sets no API key, so calls through the base class run with whatever key the base constructor
    ''' leaves.
    ''' </summary>
    Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)

        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster

    End Sub

#Region "Local Database"
    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version, and False
    ''' when it had to be created or recreated and is therefore empty. For example, if the stored
    ''' version is 0 and the table exists, the table is dropped, the create statements run, and the
    ''' reply is False. Any failed step returns Success False with that step's error context.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim crc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' This name logic is repeated in every local method, so adding another table variant means
        ' changing each copy.
        Dim strName As String = "tblNoteOfInterestArea"
        If UseMasterDatabase = True Then
            strName = strName & "Master"
        End If

        Using conn As New DatabaseConnection()

            ' The expected schema version. Raising it makes the next validation drop and recreate
            ' the table, which discards every local row.
            Dim intVersion As Integer = 1

            'get the local table's version no
            Dim vrc = LocalDatabase.GetLocalObjectVersionNo(strName, conn.Connection)
            If vrc.Success = False Then
                ' Converts the failed version reply into the Boolean reply type this method
                ' returns, with False as the value.
                Return vrc.AsServerObjectReplyContext(False)
            End If

            'get the local table for validation
            Dim val As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strName, conn.Connection)
            If val.Success = False Then Return val

            'does the version match - if yes we assume valid table format (maybe revisit in the future)
            If vrc.ReplyObject <> intVersion OrElse val.ReplyObject = False Then

                ' The drop runs only for a table that exists, since dropping a missing table would
                ' fail.
                If val.ReplyObject = True Then

                    Dim drc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & strName, conn.Connection)
                    If drc.Success = False Then
                        crc.Success = False
                        crc.ErrorContext = drc.ErrorContext
                        Return crc
                    End If

                End If

                ' The model supplies a list of statements for the chosen variant. They run in
                ' order, and the first failure stops the loop, while earlier statements stay
                ' applied because no transaction wraps them.
                Dim lstSQL As List(Of String) = Models.NoteOfInterestAreaModel.GetCreateSQLite(UseMasterDatabase)
                For Each strSQL As String In lstSQL

                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(strSQL, conn.Connection)
                    If createReply.Success = False Then
                        crc.Success = False
                        crc.ErrorContext = createReply.ErrorContext
                        Return crc
                    End If

                Next

                'we recreated the table to new sql, so no data
                crc.ReplyObject = False

            End If

        End Using

        Return crc

    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name. Guid columns are stored as
    ''' text and parsed with Guid.Parse, and the flags are converted with CType. Every column read
    ''' here must be present and non-null in the row. It is Shared so any code holding a reader can
    ''' use it without a proxy instance.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Tortenix.Xperios.Models.LKNoteOfInterestAreaModel

        Dim noa As New Models.LKNoteOfInterestAreaModel With {.NoteOfInterestArea = Guid.Parse(CType(sdr("NoteOfInterestArea"), String)),
                                                            .NoteOfInterestDsc = CType(sdr("NoteOfInterestDsc"), String),
                                                            .NoteOfInterestFullDsc = CType(sdr("NoteOfInterestFullDsc"), String),
                                                            .TortenixForm = Guid.Parse(CType(sdr("TortenixForm"), String)),
                                                            .NoteOfInterestProgressInfo = CType(sdr("NoteOfInterestProgressInfo"), String),
                                                            .ServiceTypeNoteOfInterest = CType(sdr("ServiceTypeNoteOfInterest"), Boolean),
                                                            .ShowInCatalog = CType(sdr("ShowInCatalog"), Boolean),
                                                            .Archive = CType(sdr("Archive"), Boolean),
                                                            .AllowOrganisation = CType(sdr("AllowOrganisation"), Boolean)}

        Return noa
    End Function

    ''' <summary>
    ''' Returns only the base select, with no filter or order. NoteOfInterestAreaLookupAsync appends
    ''' the RecordDeleted filter, any predicate and the sort.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim strName As String = "tblNoteOfInterestArea"
        If UseMasterDatabase = True Then
            strName = strName & "Master"
        End If

        Return "Select * from " & strName & ""

    End Function

#End Region

#Region "Syncing"

    ''' <summary>
    ''' Wraps the single model in a one-item list, so it gets the same exists-then-update-or-insert
    ''' handling and single transaction as the list version.
    ''' </summary>
    Public Async Function UpdateNoteOfInterestAreaToSyncAsync(ByVal RecordInSync As Boolean, ByVal NoteOfInterestAreaModel As Models.NoteOfInterestAreaModel) As Task(Of ServerReplyContext)

        Return Await UpdateNoteOfInterestAreaListToSyncAsync(RecordInSync, New List(Of Models.NoteOfInterestAreaModel) From {NoteOfInterestAreaModel})

    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For each model it checks
    ''' whether the key exists, then runs the update or the insert. The first failure returns early,
    ''' before Commit, so disposing the transaction discards the earlier writes. With an empty list,
    ''' nothing is executed, the transaction is committed, and the new crc is returned unchanged.
    ''' </summary>
    Public Async Function UpdateNoteOfInterestAreaListToSyncAsync(ByVal RecordInSync As Boolean, ByVal NoteOfInterestAreaModels As List(Of Models.NoteOfInterestAreaModel)) As Task(Of ServerReplyContext)

        Dim crc As New ServerReplyContext

        Dim strName As String = "tblNoteOfInterestArea"
        If UseMasterDatabase = True Then
            strName = strName & "Master"
        End If

        Using conn As New DatabaseConnection

            ' All three commands below are created on this transaction, so their work commits or
            ' is discarded together.
            Using th = conn.Connection.BeginTransaction(True)
                Try

                    ' The three commands are built once and reused for every model, with only
                    ' their parameters replaced on each pass.
                    Using cmdExists As New Microsoft.Data.Sqlite.SqliteCommand("Select [NoteOfInterestArea] from " & strName & " where NoteOfInterestArea = @NoteOfInterestArea", conn.Connection, th)
                        cmdExists.CommandType = CommandType.Text

                        ' Sets every data column, including the key to its own value, but never
                        ' touches RecordDeleted, so a row already flagged as deleted stays flagged
                        ' after an update.
                        Using cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strName & " Set [NoteOfInterestArea] = @NoteOfInterestArea,[NoteOfInterestDsc] = @NoteOfInterestDsc,[NoteOfInterestFullDsc] = @NoteOfInterestFullDsc,[TortenixForm] = @TortenixForm,[NoteOfInterestProgressInfo] = @NoteOfInterestProgressInfo,[ServiceTypeNoteOfInterest] = @ServiceTypeNoteOfInterest,[ShowInCatalog] = @ShowInCatalog,[Archive] = @Archive,[AllowOrganisation] = @AllowOrganisation,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [NoteOfInterestArea]= @NoteOfInterestArea", conn.Connection, th)
                            cmdUpdate.CommandType = CommandType.Text

                            ' New rows always start with RecordDeleted 0, so they appear in
                            ' lookups straight away.
                            Using cmdInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & strName & "([NoteOfInterestArea],[NoteOfInterestDsc],[NoteOfInterestFullDsc],[TortenixForm],[NoteOfInterestProgressInfo],[ServiceTypeNoteOfInterest],[ShowInCatalog],[Archive],[AllowOrganisation],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@NoteOfInterestArea,@NoteOfInterestDsc,@NoteOfInterestFullDsc,@TortenixForm,@NoteOfInterestProgressInfo,@ServiceTypeNoteOfInterest,@ShowInCatalog,@Archive,@AllowOrganisation,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, th)
                                cmdInsert.CommandType = CommandType.Text

                                For Each noa In NoteOfInterestAreaModels

                                    Dim blnExists As Boolean = False

                                    ' AddWithValue appends to the collection, so it must be
                                    ' cleared first. Otherwise a second model would add duplicate
                                    ' parameter names.
                                    cmdExists.Parameters.Clear()
                                    cmdExists.Parameters.AddWithValue("@NoteOfInterestArea", noa.NoteOfInterestArea.ToString)
                                    Try
                                        Using sdr = Await cmdExists.ExecuteReaderAsync
                                            ' Any returned row marks the key as existing. The loop
                                            ' reads the reader to its end, and the Using closes it
                                            ' before the update or insert runs on the same
                                            ' connection.
                                            While sdr.Read
                                                blnExists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        crc.Success = False
                                        ' Records the exception with this method's name.
                                        ' AdditionalInformation carries ProxyHelper's description
                                        ' of the failing command.
                                        crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdExists)
                                        Return crc
                                    End Try

                                    If blnExists Then

                                        cmdUpdate.Parameters.Clear()
                                        Try
                                            cmdUpdate.Parameters.AddWithValue("@NoteOfInterestArea", noa.NoteOfInterestArea.ToString)
                                            cmdUpdate.Parameters.AddWithValue("@NoteOfInterestDsc", noa.NoteOfInterestDsc)
                                            cmdUpdate.Parameters.AddWithValue("@NoteOfInterestFullDsc", noa.NoteOfInterestFullDsc)
                                            cmdUpdate.Parameters.AddWithValue("@TortenixForm", noa.TortenixForm.ToString)
                                            cmdUpdate.Parameters.AddWithValue("@NoteOfInterestProgressInfo", noa.NoteOfInterestProgressInfo)
                                            cmdUpdate.Parameters.AddWithValue("@ServiceTypeNoteOfInterest", noa.ServiceTypeNoteOfInterest)
                                            cmdUpdate.Parameters.AddWithValue("@ShowInCatalog", noa.ShowInCatalog)
                                            cmdUpdate.Parameters.AddWithValue("@Archive", noa.Archive)
                                            cmdUpdate.Parameters.AddWithValue("@AllowOrganisation", noa.AllowOrganisation)

                                            'if record is in sync set values ready for insert
                                            If RecordInSync = True Then

                                                'if we are in sync then values have only been read
                                                'and therefore we dont change any record states
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' A record in sync gets a NULL ModifiedDateTime and
                                                ' a LastSyncDateTime of now, stored as "yyyy-MM-dd
                                                ' HH:mm:ss.fff" text.
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")

                                            Else

                                                ' A local change stamps ModifiedDateTime with now
                                                ' and keeps the model's own LastSyncDateTime, in the
                                                ' same text format as the in-sync branch.
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{noa.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")

                                            End If

                                            Await cmdUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            crc.Success = False
                                            crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                            Return crc
                                        End Try

                                    Else

                                        Try
                                            cmdInsert.Parameters.Clear()
                                            cmdInsert.Parameters.AddWithValue("@NoteOfInterestArea", noa.NoteOfInterestArea.ToString)
                                            cmdInsert.Parameters.AddWithValue("@NoteOfInterestDsc", noa.NoteOfInterestDsc)
                                            cmdInsert.Parameters.AddWithValue("@NoteOfInterestFullDsc", noa.NoteOfInterestFullDsc)
                                            cmdInsert.Parameters.AddWithValue("@TortenixForm", noa.TortenixForm.ToString)
                                            cmdInsert.Parameters.AddWithValue("@NoteOfInterestProgressInfo", noa.NoteOfInterestProgressInfo)
                                            cmdInsert.Parameters.AddWithValue("@ServiceTypeNoteOfInterest", noa.ServiceTypeNoteOfInterest)
                                            cmdInsert.Parameters.AddWithValue("@ShowInCatalog", noa.ShowInCatalog)
                                            cmdInsert.Parameters.AddWithValue("@Archive", noa.Archive)
                                            cmdInsert.Parameters.AddWithValue("@AllowOrganisation", noa.AllowOrganisation)

                                            'if record is in sync set values ready for insert
                                            If RecordInSync = True Then

                                                'if we are in sync then values have only been read
                                                'and therefore we dont change any record states
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Uses the same timestamp rules as the update
                                                ' branch, so a row gets the same ModifiedDateTime
                                                ' and LastSyncDateTime handling whether it is
                                                ' inserted or updated.
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")

                                            Else

                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{noa.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")

                                            End If

                                            Await cmdInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            crc.Success = False
                                            crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                            Return crc
                                        End Try

                                    End If

                                Next

                            End Using

                        End Using

                    End Using


                Catch ex As Exception
                    crc.Success = False
                    crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    crc.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return crc
                End Try

                ' Reached only when every model was written without an early return.
                th.Commit()

            End Using

        End Using

        Return crc

    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is physically removed. Otherwise only RecordDeleted is
    ''' set to 1, which hides the row from NoteOfInterestAreaLookupAsync because that method filters
    ''' on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteNoteOfInterestAreaToSyncAsync(ByVal RecordInSync As Boolean, ByVal NoteOfInterestArea As Guid) As Task(Of ServerReplyContext)

        Dim crc As New ServerReplyContext

        Dim strName As String = "tblNoteOfInterestArea"
        If UseMasterDatabase = True Then
            strName = strName & "Master"
        End If

        Using conn As New DatabaseConnection

            Using th = conn.Connection.BeginTransaction(True)

                Try

                    ' A True value takes the physical delete branch, and False takes the flag-only
                    ' update branch below.
                    If RecordInSync = True Then

                        Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strName & " where [NoteOfInterestArea] = @NoteOfInterestArea", conn.Connection, th)
                            cmdDelete.CommandType = CommandType.Text

                            Try
                                cmdDelete.Parameters.AddWithValue("@NoteOfInterestArea", NoteOfInterestArea.ToString)
                                Await cmdDelete.ExecuteNonQueryAsync
                            Catch ex As Exception
                                crc.Success = False
                                crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                            End Try

                        End Using

                    Else

                        ' The command is named for deletion but runs an update that flags the row,
                        ' so the row stays in the table with RecordDeleted 1.
                        Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strName & " Set RecordDeleted = 1 where [NoteOfInterestArea] = @NoteOfInterestArea", conn.Connection, th)
                            cmdDelete.CommandType = CommandType.Text

                            Try
                                cmdDelete.Parameters.AddWithValue("@NoteOfInterestArea", NoteOfInterestArea.ToString)
                                Await cmdDelete.ExecuteNonQueryAsync
                            Catch ex As Exception
                                crc.Success = False
                                crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                            End Try

                        End Using

                    End If

                Catch ex As Exception
                    crc.Success = False
                    crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    crc.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                End Try

                th.Commit()

            End Using

        End Using

        Return crc

    End Function

    ''' <summary>
    ''' Applies the same hard-delete or flag rule as the single-item version to many keys in one
    ''' statement, using an IN list built from the guids instead of a parameter.
    ''' </summary>
    Public Async Function DeleteNoteOfInterestAreaListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncNoteOfInterestAreaGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim crc As New ServerReplyContext

        Dim strName As String = "tblNoteOfInterestArea"
        If UseMasterDatabase = True Then
            strName = strName & "Master"
        End If

        ' Builds a comma-separated list of quoted guids. For example, two guids a and b give
        ' 'a','b', which goes inside "In (...)". Guid.ToString uses the hyphenated form that the
        ' writers above store.
        Dim strGuids = ""
        For Each g In syncNoteOfInterestAreaGuids
            If strGuids <> "" Then
                strGuids = strGuids & ","
            End If
            strGuids = strGuids & "'" & g.ToString & "'"
        Next

        Using conn As New DatabaseConnection

            Using th = conn.Connection.BeginTransaction(True)

                Try

                    ' A True value runs the physical delete of every listed key, and False runs
                    ' the flag update.
                    If RecordInSync = True Then

                        Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strName & " where [NoteOfInterestArea] In (" & strGuids & ")", conn.Connection, th)
                            cmdDelete.CommandType = CommandType.Text
                            Try
                                Await cmdDelete.ExecuteNonQueryAsync
                            Catch ex As Exception
                                crc.Success = False
                                crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                            End Try

                        End Using

                    Else

                        Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strName & " Set RecordDeleted = 1 where [NoteOfInterestArea] In (" & strGuids & ")", conn.Connection, th)
                            cmdDelete.CommandType = CommandType.Text

                            Try
                                Await cmdDelete.ExecuteNonQueryAsync
                            Catch ex As Exception
                                crc.Success = False
                                crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                crc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                            End Try

                        End Using

                    End If

                Catch ex As Exception
                    crc.Success = False
                    crc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    crc.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                End Try

                th.Commit()

            End Using

        End Using

        Return crc

    End Function

#End Region

#Region "LookupLists"

    ''' <summary>
    ''' Builds "select * from table where [(Predicate) and] table.RecordDeleted = 0" plus a sort
    ''' clause, then reads every row through ReadLookup. For example, Predicate "x = 1" with no
    ''' configured sort gives "... where (x = 1) and tblNoteOfInterestArea.RecordDeleted = 0 order
    ''' by tblNoteOfInterestArea.NoteOfInterestDsc". Predicate text is inserted into the SQL as
    ''' written.
    ''' </summary>
    Public Async Function NoteOfInterestAreaLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKNoteOfInterestAreaModel))

        Dim lrc As New ServerLKModelListReplyContext(Of Models.LKNoteOfInterestAreaModel)
        Dim mlst As New List(Of Models.LKNoteOfInterestAreaModel)

        Dim strSQL As String = ""

        Dim strName As String = "tblNoteOfInterestArea"
        If UseMasterDatabase = True Then
            strName = strName & "Master"
        End If

        strSQL = ""
        ' A non-empty value from GetLookupListSortOrder is appended as is, so it must carry its
        ' own "order by". The default sorts by description.
        Dim strOrder As String = GetLookupListSortOrder()
        If strOrder = "" Then
            strOrder = "order by " & strName & ".NoteOfInterestDsc"
        End If

        strSQL = LookupSQL()    'this can be ammended if we want to join other tables e.g. a tblTortenixForm
        ' The predicate is wrapped in parentheses, so an OR inside it cannot escape the
        ' RecordDeleted filter.
        If Predicate = "" Then
            strSQL = strSQL & " where " & strName & ".RecordDeleted = 0 " & strOrder
        Else
            strSQL = strSQL & " where (" & Predicate & ") and " & strName & ".RecordDeleted = 0 " & strOrder
        End If

        Using conn As New DatabaseConnection
            Using Cmd As New Microsoft.Data.Sqlite.SqliteCommand(strSQL, conn.Connection)

                'NOTE : if a calculated field is added as the first column SQLite thinks [NoteOfInterestArea] is the calculated field
                '       as it has no table reference as the calculated field - therefore you must prefix the column items with "main"
                '       eg strSQL = strSQL & " where " & strName & ".RecordDeleted = 0 and main.implantid = @implantid"

                Try
                    Cmd.CommandType = CommandType.Text

                    Using sdr = Await Cmd.ExecuteReaderAsync
                        While sdr.Read
                            mlst.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after the whole reader has been consumed. On
                    ' failure it is left as the reply context's default.
                    lrc.ModelList = mlst
                Catch ex As Exception
                    lrc.Success = False
                    lrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try

            End Using
        End Using


        Return lrc


    End Function

    ''' <summary>
    ''' Reuses the list lookup with a table-qualified key predicate. Model becomes the first row, or
    ''' Nothing when the key is missing or has been flagged as deleted.
    ''' </summary>
    Public Async Function NoteOfInterestAreaLookupItemAsync(ByVal NoteOfInterestArea As Guid) As Task(Of ServerLKModelReplyContext(Of Models.LKNoteOfInterestAreaModel))

        Dim lrc As New ServerLKModelReplyContext(Of Models.LKNoteOfInterestAreaModel)

        Dim strName As String = If(UseMasterDatabase, "tblNoteOfInterestAreaMaster", "tblNoteOfInterestArea")

        ' The column is prefixed with the table name so the predicate stays unambiguous if
        ' LookupSQL is later changed to join other tables.
        Dim r = Await NoteOfInterestAreaLookupAsync(String.Format(strName & ".NoteOfInterestArea = '{0}'", NoteOfInterestArea))

        If r.Success Then
            lrc.Model = r.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-item reply, so callers see the same
            ' error context.
            lrc.SetError(r.ErrorContext)
        End If

        Return lrc

    End Function

    ''' <summary>
    ''' Returns the list reply unchanged. Rows whose form matches but are flagged as deleted are
    ''' excluded by the shared lookup filter.
    ''' </summary>
    Public Async Function NoteOfInterestAreaLookupByTortenixFormAsync(ByVal TortenixForm As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKNoteOfInterestAreaModel))

        Dim strName As String = If(UseMasterDatabase, "tblNoteOfInterestAreaMaster", "tblNoteOfInterestArea")
        Return Await NoteOfInterestAreaLookupAsync(String.Format("{0}.TortenixForm = '{1}'", strName, TortenixForm))

    End Function

#End Region

#Region "Models"

    ''' <summary>
    ''' Builds a query-string argument for the base call. With the defaults it is
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because String.Format writes Booleans as
    ''' True or False.
    ''' </summary>
    Public Async Function GetNoteOfInterestAreaModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.NoteOfInterestAreaModel))

        Dim strSQL As String = ""

        strSQL = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' context, and it is used on every base call in this file.
        Return Await GetModelListAsync(Of Models.NoteOfInterestAreaModel)($"NoteOfInterestArea/GetNoteOfInterestAreaModelList", strSQL).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Passes the guid in its default hyphenated form as the key argument for the base single-model
    ''' call.
    ''' </summary>
    Public Async Function GetNoteOfInterestAreaModelAsync(ByVal NoteOfInterestArea As Guid) As Task(Of ServerModelReplyContext(Of Models.NoteOfInterestAreaModel))

        Dim strSQL As String = ""

        strSQL = String.Format("NoteOfInterestArea={0}", NoteOfInterestArea)
        Return Await GetModelAsync(Of Models.NoteOfInterestAreaModel)($"NoteOfInterestArea", strSQL).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Has the same shape as the model-list call but sends only the form guid, with no archive or
    ''' paging arguments.
    ''' </summary>
    Public Async Function GetNoteOfInterestAreaModelListByTortenixFormAsync(ByVal TortenixForm As Guid) As Task(Of ServerModelListReplyContext(Of Models.NoteOfInterestAreaModel))

        Dim strSQL As String = ""

        strSQL = String.Format("TortenixForm={0}", TortenixForm)
        Return Await GetModelListAsync(Of Models.NoteOfInterestAreaModel)($"NoteOfInterestArea/GetNoteOfInterestAreaModelListByTortenixForm", strSQL).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges is called only after a successful reply, so a failed save leaves the
    ''' model's change state as it was.
    ''' </summary>
    Public Async Function UpdateNoteOfInterestAreaModelAsync(ByVal NoteOfInterestAreaModel As Models.NoteOfInterestAreaModel) As Task(Of ServerReplyContext)

        Dim prc = Await UpdateModelAsync(Of Models.NoteOfInterestAreaModel)($"NoteOfInterestArea", NoteOfInterestAreaModel).ConfigureAwait(False)

        If prc.Success = True Then
            NoteOfInterestAreaModel.AcceptAllChanges()
        End If

        Return prc

    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, then accepts changes on exactly
    ''' those. An empty input list returns a new reply without any call. A non-empty list with no
    ''' changed models still calls UpdateModelListAsync with an empty list.
    ''' </summary>
    Public Async Function UpdateNoteOfInterestAreaModelListAsync(ByVal NoteOfInterestAreaModels As List(Of Models.NoteOfInterestAreaModel)) As Task(Of ServerReplyContext)

        If NoteOfInterestAreaModels.Count > 0 Then

            Dim lstUpdates = NoteOfInterestAreaModels.Where(Function(m) (m.IsAddedOrModified = True Or m.IsDeleted = True)).ToList

            Dim crc = Await UpdateModelListAsync(Of Models.NoteOfInterestAreaModel)($"NoteOfInterestArea", lstUpdates).ConfigureAwait(False)

            If crc.Success = True Then
                For Each lm In lstUpdates
                    lm.AcceptAllChanges()
                Next
            End If

            Return crc
        Else
            Return New ServerReplyContext
        End If

    End Function

#End Region

#Region "ModelLists with paging"

    ''' <summary>
    ''' Passes every argument straight to the base GetToSyncAsync under the "NoteOfInterestArea"
    ''' name. The returned page is the kind of data that UpdateNoteOfInterestAreaListToSyncAsync
    ''' stores with RecordInSync True.
    ''' </summary>
    Public Async Function GetNoteOfInterestAreaToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                                ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.NoteOfInterestAreaModel))

        Dim mlrc = Await GetToSyncAsync(Of Models.NoteOfInterestAreaModel)("NoteOfInterestArea", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return mlrc

    End Function

#End Region

End Class
