' Reads and writes resource assignment records in two ways: through the remote API by way of
' inherited helpers such as GetModelListAsync, UpdateModelAsync and GetToSyncAsync, and through a
' local SQLite table whose name gains a "Master" suffix when UseMasterDatabase is set. The
' constructors set UseMasterDatabase, and every local method reads it, so one instance always
' works against the same table. ValidateLocalTable checks the stored model version and creates or
' rebuilds the table, and the sync methods then upsert, delete or soft-delete rows inside a
' transaction. The lookup methods build on LookupSQL: they add a predicate, a RecordDeleted = 0
' filter and a sort order, then map each row through ReadLookup.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ResourceAssignmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key, master and unauthorised-service settings at whatever the base
    ''' constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, while the UseMaster-only
    ''' overload below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key. Because this constructor has no explicit MyBase.New call, VB calls the
    ''' parameterless base constructor implicitly.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table already existed at ModelVersionNo. It is False when the
    ''' table was created or rebuilt, and Success is False on any error. For example, a stored
    ''' version of 3 against a constant of 4 drops the table, recreates it and returns ReplyObject
    ''' False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim m As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim strTableName As String = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        ' This is compared with the version number stored for the table. An existing table is only
        ' rebuilt when this constant differs from that number, so changes to the create SQL are
        ' not applied to existing tables unless the constant changes too.
        Const ModelVersionNo = 4


        Using db As New DatabaseConnection()
            'Validates a) if the table exists and b) if the Objectversionnumber needs updating
            Dim vres = LocalDatabase.GetLocalObjectVersionNo(strTableName, db.Connection)
            ' A failed version lookup is turned into a Boolean reply with Nothing as the object,
            ' so the caller sees that failure and not a table result.
            If Not vres.Success Then
                m = vres.AsServerObjectReplyContext(Of Boolean)(Nothing)
                Return m
            End If

            'Check the table exists
            Dim res = LocalDatabase.TableExists(strTableName, db.Connection)
            ' The TableExists reply already has the method's return type, so it is passed back
            ' unchanged on failure.
            If Not res.Success Then
                Return res
            End If

            ' Rebuilds when the version differs or when the table is missing. A missing table
            ' therefore always reaches the create step, whatever version number came back.
            If vres.ReplyObject <> ModelVersionNo OrElse Not res.ReplyObject Then
                'Delete the table if it exists
                If res.ReplyObject Then
                    Dim dres = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", db.Connection)
                    If Not dres.Success Then
                        m.Success = False
                        m.ErrorContext = dres.ErrorContext
                        Return m
                    End If
                End If
                ' GetCreateSQLite returns a sequence of statements, which run in order on the same
                ' connection without a transaction. If one fails, the statements before it stay
                ' applied and the method returns at once.
                Dim Sql = ResourceAssignmentModel.GetCreateSQLite(UseMasterDatabase)
                For Each sqlLine In Sql
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sqlLine, db.Connection)
                    If Not createReply.Success Then
                        m.Success = False
                        m.ErrorContext = createReply.ErrorContext
                        Return m
                    End If
                Next
                ' Tells the caller the table was freshly created during this call.
                m.ReplyObject = False
            End If
        End Using

        Return m
    End Function

    ''' <summary>
    ''' Maps the current reader row by column name, so every name here must match a column or alias
    ''' produced by LookupSQL. Columns read with Guid.Parse, CDate, CStr or CInt throw on a null
    ''' value, while the ReadSQLiteNullable columns accept one. Callers run this inside a Try, so
    ''' one bad row fails the whole lookup. IsTeacher, IsSchool and IsHire are always 0 or 1 because
    ''' the SQL builds them with IIf.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKResourceAssignmentModel

        Dim m As New LKResourceAssignmentModel With {
                .ResourceAssignment = Guid.Parse(CStr(sdr("ResourceAssignment"))), 'varchar(50)
                .DateAssigned = CDate(sdr("DateAssigned")), 'datetime
                .DateProvided = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DateProvided"), "DateTime"), 'datetime
                .DateReturnDue = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DateReturnDue"), "DateTime"), 'datetime
                .DateReturned = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DateReturned"), "DateTime"), 'datetime
                .PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid"), 'varchar(50)
                .HireID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("HireID"), "Guid"), 'varchar(50)
                .ResourceID = Guid.Parse(CStr(sdr("ResourceID"))), 'varchar(50)
                .FirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"), "String"), 'varchar(100)
                .LastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"), "String"), 'varchar(100)
                .BlockAllCommunication = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("BlockAllCommunication"), "Boolean"), 'bit
                .Individual = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("Individual"), "Boolean"), 'bit
                .DebtorFirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorFirstName"), "String"), 'varchar(100)
                .DebtorLastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorLastName"), "String"), 'varchar(100)
                .DebtorContactName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorContactName"), "String"), 'varchar(100)
                .DebtorBlockAllCommunication = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("DebtorBlockAllCommunication"), "Boolean"), 'bit
                .ResourceDsc = CStr(sdr("ResourceDsc")), 'varchar(500)
                .RefID = CStr(sdr("RefID")), 'varchar(18)
                .ResourceGroupDsc = CStr(sdr("ResourceGroupDsc")), 'varchar(500)
                .ResourceCategoryType = CStr(sdr("ResourceCategoryType")), 'varchar(100)
                .TeacherFirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("TeacherFirstName"), "String"), 'varchar(100)
                .TeacherLastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("TeacherLastName"), "String"), 'varchar(100)
                .SchoolName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("SchoolName"), "String"), 'varchar(100)
                .IsTeacher = CInt(sdr("IsTeacher")),
                .IsSchool = CInt(sdr("IsSchool")),
                .IsHire = CInt(sdr("IsHire"))
            }
        Return m
    End Function

    ''' <summary>
    ''' Returns the lookup select, with no WHERE or ORDER BY, after passing it and UseMasterDatabase
    ''' to TransformLookupSQL. The inner joins drop any assignment whose resource, group or category
    ''' row is missing. The left joins keep assignments with no hire, debtor, pupil or assigned
    ''' contact. ContactCategory is tested as bit flags: bit 32 fills the teacher columns and
    ''' IsTeacher, and bit 8 fills SchoolName and IsSchool. For example, a category of 40 has both
    ''' bits set, so IsTeacher and IsSchool are both 1. Individual comes from the debtor when the
    ''' hire has one, and otherwise from the assigned contact.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL("select 
			ResourceAssignment,
			DateAssigned,
			DateProvided,
			DateReturnDue,
			DateReturned,
			PupilID,
			tblResourceAssignment.HireID,
			tblResourceAssignment.ResourceID,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			IIF(D.ContactID is Not Null,D.Individual,A.Individual) Individual,
			D.FirstName as DebtorFirstName,
			D.LastName as DebtorLastName,
			D.ContactName as DebtorContactName,
			D.BlockAllCommunication as DebtorBlockAllCommunication,
			ResourceDsc,
			RefID,
			ResourceGroupDsc,
			ResourceCategoryType,
			IIf((A.ContactCategory & 32)=32,A.FirstName,'') as TeacherFirstName,
			IIf((A.ContactCategory & 32)=32,A.LastName,'')  as TeacherLastName,
			IIf((A.ContactCategory & 8)=8,A.ContactName,'')  as SchoolName,
			IIf((A.ContactCategory & 32)=32,1,0) as IsTeacher,
			IIf((A.ContactCategory & 8)=8,1,0) as IsSchool,
			IIf(tblResourceAssignment.HireID is not null,1,0) as IsHire
			from tblResourceAssignment
			inner join tblResource on tblResource.ResourceID=tblResourceAssignment.ResourceID
			inner join tblResourceGroup on tblResourceGroup.ResourceGroup=tblResource.ResourceGroup
			inner join tblResourceCategory on tblResourceCategory.ResourceCategory=tblResourceGroup.ResourceCategory
			left join tblHire on tblHire.HireID=tblResourceAssignment.HireID
			left join tblContact D on D.ContactID=tblHire.Debtor
			left join tblContact PC on PC.ContactID=tblHire.PupilID
			left join tblContact A on A.ContactID=tblResourceAssignment.ContactID
		", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' A Guid in an interpolated string uses its default hyphenated form, so the query string reads
    ''' TeacherID=xxxxxxxx-xxxx-....
    ''' </summary>
    Public Async Function SelectByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceAssignment_SelectByTeacherIDModel))
        Dim Parms = $"TeacherID={TeacherID}"
        Return Await GetModelListAsync(Of ResourceAssignment_SelectByTeacherIDModel)("ResourceAssignment/SelectByTeacherID", Parms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is cleared only after the server reports success, so a failed update keeps
    ''' the model's pending changes for a retry.
    ''' </summary>
    Public Async Function UpdateResourceAssignmentModelAsync(ResourceAssignmentModel As ResourceAssignmentModel) As Task(Of ServerReplyContext)
        Dim m = Await UpdateModelAsync("ResourceAssignment", ResourceAssignmentModel).ConfigureAwait(False)
        If m.Success Then ResourceAssignmentModel.AcceptAllChanges()
        Return m
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent, but after success every model in the list
    ''' has its changes accepted. An empty list makes no server call and returns a default reply.
    ''' </summary>
    Public Async Function UpdateResourceAssignmentModelListAsync(ResourceAssignmentModels As List(Of ResourceAssignmentModel)) As Task(Of ServerReplyContext)

        If ResourceAssignmentModels.Count > 0 Then
            Dim rtn = Await UpdateModelListAsync("ResourceAssignment", ResourceAssignmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList).ConfigureAwait(False)
            If rtn.Success Then
                For Each m In ResourceAssignmentModels
                    m.AcceptAllChanges()
                Next
            End If
            Return rtn
        Else
            Return New ServerReplyContext()
        End If

    End Function

    ''' <summary>
    ''' Passes the paging window (Offset, Take) and the sync filters straight to the inherited
    ''' GetToSyncAsync under the "ResourceAssignment" route.
    ''' </summary>
    Public Async Function GetResourceAssignmentToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceAssignmentModel))
        Return Await GetToSyncAsync(Of ResourceAssignmentModel)("ResourceAssignment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateResourceAssignmentToSyncAsync(RecordInSync As Boolean, ResourceAssignmentModel As ResourceAssignmentModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so the upsert logic lives in one place.
        Return Await UpdateResourceAssignmentListToSyncAsync(RecordInSync, New List(Of ResourceAssignmentModel) From {ResourceAssignmentModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table in one transaction. A key lookup per item decides
    ''' between UPDATE and INSERT. On the first failing item the method returns before Commit, and
    ''' disposing the uncommitted SqliteTransaction rolls back rows written for earlier items. All
    ''' dates are written as text in yyyy-MM-dd HH:mm:ss.fff form, and Guids as their ToString form.
    ''' </summary>
    Public Async Function UpdateResourceAssignmentListToSyncAsync(RecordInSync As Boolean, ResourceAssignmentModels As List(Of ResourceAssignmentModel)) As Task(Of ServerReplyContext)

        Dim m As New ServerReplyContext

        Dim strTableName = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Using Db As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction. All
            ' three commands below are bound to it.
            Using transaction = Db.Connection.BeginTransaction(True)
                ' Despite its name, this only selects the key, to test whether a row for the item
                ' already exists.
                Using cmdSelectMax As New SqliteCommand("Select [ResourceAssignment] from " & strTableName & " where ResourceAssignment = @ResourceAssignment", Db.Connection, transaction)

                    cmdSelectMax.CommandType = CommandType.Text

                    ' The SET list leaves RecordDeleted out, so updating a row does not change its
                    ' deleted flag.
                    Using cmdUpdate As New SqliteCommand("Update " & strTableName & " Set [ResourceAssignment] = @ResourceAssignment,[ResourceID] = @ResourceID,[HireID] = @HireID,[ContactID] = @ContactID,[DateAssigned] = @DateAssigned,[DateReturned] = @DateReturned,[DateProvided] = @DateProvided,[DateReturnDue] = @DateReturnDue,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceAssignment]= @ResourceAssignment", Db.Connection, transaction)
                        cmdUpdate.CommandType = CommandType.Text

                        ' New rows are always inserted with RecordDeleted 0, so they show up in
                        ' the lookups at once.
                        Using cmdInsert As New SqliteCommand("Insert into " & strTableName & "([ResourceAssignment],[ResourceID],[HireID],[ContactID],[DateAssigned],[DateReturned],[DateProvided],[DateReturnDue],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceAssignment,@ResourceID,@HireID,@ContactID,@DateAssigned,@DateReturned,@DateProvided,@DateReturnDue,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", Db.Connection, transaction)
                            cmdInsert.CommandType = CommandType.Text

                            Try

                                For Each item In ResourceAssignmentModels
                                    Dim Update = False
                                    ' The three commands are reused for every item, so their
                                    ' parameters are cleared first to stop a second AddWithValue
                                    ' for the same name from piling up.
                                    cmdSelectMax.Parameters.Clear()
                                    cmdSelectMax.Parameters.AddWithValue("@ResourceAssignment", item.ResourceAssignment.ToString())

                                    Try
                                        ' Any returned row marks the item for update.
                                        ' ResourceAssignment is the key being matched, so at most
                                        ' one row is expected.
                                        Using sdr = Await cmdSelectMax.ExecuteReaderAsync()
                                            While sdr.Read()
                                                Update = True
                                            End While
                                        End Using

                                    Catch ex As Exception
                                        m.Success = False
                                        m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                        m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelectMax)
                                        Return m
                                    End Try

                                    If Update Then

                                        cmdUpdate.Parameters.Clear()

                                        Try
                                            cmdUpdate.Parameters.AddWithValue("@ResourceAssignment", item.ResourceAssignment.ToString())
                                            cmdUpdate.Parameters.AddWithValue("@ResourceID", item.ResourceID.ToString())
                                            cmdUpdate.Parameters.AddWithValue("@HireID", CoreFunctions.SetSQLiteNullable(item.HireID, "Guid"))
                                            cmdUpdate.Parameters.AddWithValue("@ContactID", CoreFunctions.SetSQLiteNullable(item.ContactID, "Guid"))
                                            ' ToLocalTime treats a DateTime of Kind Unspecified as
                                            ' UTC and converts it. A value already of Kind Local
                                            ' is unchanged.
                                            cmdUpdate.Parameters.AddWithValue("@DateAssigned", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.DateAssigned.ToLocalTime()))
                                            cmdUpdate.Parameters.AddWithValue("@DateReturned", CoreFunctions.SetSQLiteNullable(item.DateReturned, "DateTime"))
                                            cmdUpdate.Parameters.AddWithValue("@DateProvided", CoreFunctions.SetSQLiteNullable(item.DateProvided, "DateTime"))
                                            cmdUpdate.Parameters.AddWithValue("@DateReturnDue", CoreFunctions.SetSQLiteNullable(item.DateReturnDue, "DateTime"))
                                            cmdUpdate.Parameters.AddWithValue("@Notes", item.Notes)

                                            ' When RecordInSync is True, ModifiedDateTime is
                                            ' cleared and LastSyncDateTime becomes now. Otherwise
                                            ' ModifiedDateTime becomes now and the model's own
                                            ' LastSyncDateTime is kept.
                                            If RecordInSync Then
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                                            End If

                                            ' Any exception while building parameters or executing
                                            ' the update is reported with the documented command
                                            ' text, and the method returns without committing.
                                            Await cmdUpdate.ExecuteNonQueryAsync()

                                        Catch ex As Exception
                                            m.Success = False
                                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                            Return m
                                        End Try

                                    Else

                                        cmdInsert.Parameters.Clear()

                                        Try
                                            cmdInsert.Parameters.AddWithValue("@ResourceAssignment", item.ResourceAssignment.ToString())
                                            cmdInsert.Parameters.AddWithValue("@ResourceID", item.ResourceID.ToString())
                                            cmdInsert.Parameters.AddWithValue("@HireID", CoreFunctions.SetSQLiteNullable(item.HireID, "Guid"))
                                            cmdInsert.Parameters.AddWithValue("@ContactID", CoreFunctions.SetSQLiteNullable(item.ContactID, "Guid"))
                                            cmdInsert.Parameters.AddWithValue("@DateAssigned", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.DateAssigned.ToLocalTime()))
                                            cmdInsert.Parameters.AddWithValue("@DateReturned", CoreFunctions.SetSQLiteNullable(item.DateReturned, "DateTime"))
                                            cmdInsert.Parameters.AddWithValue("@DateProvided", CoreFunctions.SetSQLiteNullable(item.DateProvided, "DateTime"))
                                            cmdInsert.Parameters.AddWithValue("@DateReturnDue", CoreFunctions.SetSQLiteNullable(item.DateReturnDue, "DateTime"))
                                            cmdInsert.Parameters.AddWithValue("@Notes", item.Notes)

                                            If RecordInSync Then
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                                            End If

                                            ' The insert path follows the same parameter rules as
                                            ' the update, so both branches leave a row in the same
                                            ' form.
                                            Await cmdInsert.ExecuteNonQueryAsync()

                                        Catch ex As Exception
                                            m.Success = False
                                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                            Return m
                                        End Try

                                    End If

                                Next

                            Catch ex As Exception
                                ' This catches exceptions raised outside the per-command Try
                                ' blocks. It records the connection string, because no single
                                ' command applies.
                                m.Success = False
                                m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                m.ErrorContext.AdditionalInformation = "Connection String : " & Db.Connection.ConnectionString
                                Return m
                            End Try

                        End Using

                    End Using

                End Using
                ' Reached only when every item succeeded, since each failure path returns earlier.
                transaction.Commit()

            End Using

        End Using

        Return m
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted = 1, which hides the
    ''' row from the lookups because they filter on RecordDeleted = 0. An exception marks the reply
    ''' as failed, but control still reaches Commit.
    ''' </summary>
    Public Async Function DeleteResourceAssignmentToSyncAsync(RecordInSync As Boolean, ResourceAssignment As Guid) As Task(Of ServerReplyContext)

        Dim m As New ServerReplyContext

        Dim strTableName = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Using Db As New DatabaseConnection

            Using transaction = Db.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using cmdDel As New SqliteCommand("Delete from " & strTableName & " where [ResourceAssignment] = @ResourceAssignment", Db.Connection, transaction)

                        cmdDel.CommandType = CommandType.Text

                        Try
                            cmdDel.Parameters.AddWithValue("@ResourceAssignment", ResourceAssignment.ToString())
                            Await cmdDel.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDel)
                        End Try

                    End Using

                Else

                    Using cmdUpdateDeleted As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ResourceAssignment] = @ResourceAssignment", Db.Connection, transaction)

                        cmdUpdateDeleted.CommandType = CommandType.Text

                        Try
                            cmdUpdateDeleted.Parameters.AddWithValue("@ResourceAssignment", ResourceAssignment.ToString())
                            Await cmdUpdateDeleted.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateDeleted)
                        End Try

                    End Using

                End If

                transaction.Commit()

            End Using

        End Using

        Return m

    End Function

    Public Async Function DeleteResourceAssignmentListToSyncAsync(RecordInSync As Boolean, syncResourceAssignmentGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim m As New ServerReplyContext

        Dim strTableName = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If


        ' Builds a comma-separated list of quoted Guid strings. For two Guids a and b the result
        ' is 'a','b'. Guid.ToString yields only hex digits and hyphens, in the same form the
        ' upsert writes as the key.
        Dim strGuids = ""
        For Each res In syncResourceAssignmentGuids
            If strGuids <> "" Then strGuids = strGuids & ","
            strGuids = strGuids & "'" & res.ToString() & "'"
        Next

        Using Db As New DatabaseConnection

            Using transaction = Db.Connection.BeginTransaction(True)

                If RecordInSync Then

                    ' The same choice as the single delete: hard delete when RecordInSync is True,
                    ' soft delete otherwise, applied to every key in the list.
                    Using cmdDel As New SqliteCommand("Delete from " & strTableName & " where [ResourceAssignment] In (" & strGuids & ")", Db.Connection, transaction)

                        Try
                            cmdDel.CommandType = CommandType.Text
                            Await cmdDel.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDel)
                        End Try

                    End Using

                Else

                    Using cmdUpdateDeleted As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ResourceAssignment] In (" & strGuids & ")", Db.Connection, transaction)

                        Try
                            cmdUpdateDeleted.CommandType = CommandType.Text
                            Await cmdUpdateDeleted.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateDeleted)
                        End Try

                    End Using

                End If

                ' As in the single delete, Commit runs even when the catch has recorded a failure
                ' in the reply.
                transaction.Commit()

            End Using

        End Using

        Return m

    End Function


    ''' <summary>
    ''' Appends the caller's predicate and the RecordDeleted = 0 filter to LookupSQL. The predicate
    ''' is wrapped in parentheses so an OR inside it cannot get past the deleted filter: "a or b"
    ''' becomes "where (a or b) and ... RecordDeleted = 0". With no predicate, only the deleted
    ''' filter is applied.
    ''' </summary>
    Public Async Function ResourceAssignmentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceAssignmentModel))

        Dim Reply As New ServerLKModelListReplyContext(Of LKResourceAssignmentModel)
        Dim ResourceAssignmentModelList As New List(Of LKResourceAssignmentModel)

        Dim strTableNamePrimary = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableNamePrimary = strTableNamePrimary & "Master"
        End If

        Dim sql = ""

        ' A sort order from GetLookupListSortOrder wins. When it is empty, rows are ordered by
        ' ResourceID.
        Dim LookupListOrderBy = GetLookupListSortOrder()
        If LookupListOrderBy = "" Then
            LookupListOrderBy = "order by " & strTableNamePrimary & ".ResourceID"
        End If

        sql = LookupSQL()
        If Predicate = "" Then
            ' Column references in a predicate must use the same table name as
            ' strTableNamePrimary. The helper lookups below build theirs from that name.
            sql = sql & " where " & strTableNamePrimary & ".RecordDeleted = 0 " & LookupListOrderBy
        Else
            sql = sql & " where (" & Predicate & ") and " & strTableNamePrimary & ".RecordDeleted = 0 " & LookupListOrderBy
        End If

        Using db As New DatabaseConnection()

            Using cmd As New SqliteCommand(sql, db.Connection)

                Try
                    cmd.CommandType = CommandType.Text
                    ' An exception on any row ends the read. ModelList is then left unassigned and
                    ' the error carries the command text.
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read()
                            ResourceAssignmentModelList.Add(ResourceAssignmentProxy.ReadLookup(sdr))
                        End While
                    End Using
                    Reply.ModelList = ResourceAssignmentModelList
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try

            End Using

        End Using

        Return Reply

    End Function


    ''' <summary>
    ''' Reuses the list lookup with a key predicate. FirstOrDefault gives Nothing when no row
    ''' matches or the row is soft-deleted, while Success stays True.
    ''' </summary>
    Public Async Function ResourceAssignmentLookupItemAsync(ResourceAssignment As Guid) As Task(Of ServerLKModelReplyContext(Of LKResourceAssignmentModel))

        Dim Reply As New ServerLKModelReplyContext(Of LKResourceAssignmentModel)

        Dim strTableNamePrimary = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableNamePrimary = strTableNamePrimary & "Master"
        End If

        ' The Guid is quoted in its default ToString form, which matches how the upsert stores
        ' keys.
        Dim pred = $"{strTableNamePrimary}.ResourceAssignment = '{ResourceAssignment}'"

        Dim replyList = Await ResourceAssignmentLookupAsync(pred)
        If replyList.Success Then
            Reply.Model = replyList.ModelList.FirstOrDefault
        Else
            Reply.SetError(replyList.ErrorContext, "")
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Returns all non-deleted assignments for one ContactID, via the shared lookup, ordered as
    ''' that lookup orders them.
    ''' </summary>
    Public Async Function ResourceAssignmentLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceAssignmentModel))

        Dim strTableNamePrimary = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableNamePrimary = strTableNamePrimary & "Master"
        End If

        Dim pred = $"{strTableNamePrimary}.ContactID = '{ContactID}'"

        Return Await ResourceAssignmentLookupAsync(pred)

    End Function

    ''' <summary>
    ''' Returns all non-deleted assignments linked to one hire. Rows with a null HireID never match
    ''' an equality test.
    ''' </summary>
    Public Async Function ResourceAssignmentLookupByHireIDAsync(HireID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceAssignmentModel))

        Dim strTableNamePrimary = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableNamePrimary = strTableNamePrimary & "Master"
        End If

        Dim pred = $"{strTableNamePrimary}.HireID = '{HireID}'"

        Return Await ResourceAssignmentLookupAsync(pred)
    End Function

    ''' <summary>
    ''' Returns all non-deleted assignments of one resource.
    ''' </summary>
    Public Async Function ResourceAssignmentLookupByResourceIDAsync(ResourceID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceAssignmentModel))

        Dim strTableNamePrimary = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableNamePrimary = strTableNamePrimary & "Master"
        End If

        Dim pred = $"{strTableNamePrimary}.ResourceID = '{ResourceID}'"
        Return Await ResourceAssignmentLookupAsync(pred)

    End Function

    Public Async Function ResourceAssignmentLookupByContactIDDateReturnedAsync(ContactID As Guid, DateReturned As DateTime) As Task(Of ServerLKModelListReplyContext(Of LKResourceAssignmentModel))

        Dim strTableNamePrimary = "tblResourceAssignment"
        If UseMasterDatabase Then
            strTableNamePrimary = strTableNamePrimary & "Master"
        End If

        ' DateReturned is matched as exact text to the millisecond, so a stored value only matches
        ' when its text is identical to this format. For example, 2:05:09 pm with no milliseconds
        ' must be stored as "... 14:05:09.000".
        Dim pred = $"{strTableNamePrimary}.ContactID = '{ContactID}' And {strTableNamePrimary}.DateReturned = '{DateReturned:yyyy-MM-dd HH:mm:ss.fff}'"

        Return Await ResourceAssignmentLookupAsync(pred)

    End Function

    ''' <summary>
    ''' The Boolean is written as True or False in the query string. Without arguments this asks for
    ''' up to 10000 rows starting at offset 0.
    ''' </summary>
    Public Async Function GetResourceAssignmentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
        Dim Parms = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ResourceAssignmentModel)("ResourceAssignment/GetResourceAssignmentModelList", Parms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model by its key through the inherited GetModelAsync.
    ''' </summary>
    Public Async Function GetResourceAssignmentModelAsync(ResourceAssignment As Guid) As Task(Of ServerModelReplyContext(Of ResourceAssignmentModel))
        Dim Parms = $"ResourceAssignment={ResourceAssignment}"
        Return Await GetModelAsync(Of ResourceAssignmentModel)("ResourceAssignment", Parms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Each of these three methods sends one Guid filter to its own server route and returns the
    ''' list reply unchanged.
    ''' </summary>
    Public Async Function GetResourceAssignmentModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
        Dim Parms = $"ContactID={ContactID}"
        Return Await GetModelListAsync(Of ResourceAssignmentModel)("ResourceAssignment/GetResourceAssignmentModelListByContactID", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceAssignmentModelListByHireIDAsync(HireID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
        Dim Parms = $"HireID={HireID}"
        Return Await GetModelListAsync(Of ResourceAssignmentModel)("ResourceAssignment/GetResourceAssignmentModelListByHireID", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceAssignmentModelListByResourceIDAsync(ResourceID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
        Dim Parms = $"ResourceID={ResourceID}"
        Return Await GetModelListAsync(Of ResourceAssignmentModel)("ResourceAssignment/GetResourceAssignmentModelListByResourceID", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceAssignmentModelListByContactIDDateReturnedAsync(ContactID As Guid?, DateReturned As DateTime?) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
        ' DateReturned is converted to UTC to match the literal Z. A ContactID or DateReturned of
        ' Nothing is sent as an empty parameter value.
        Dim Parms = $"ContactID={ContactID}&DateReturned={If(DateReturned.HasValue, DateReturned.Value.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), "")}"
        Return Await GetModelListAsync(Of ResourceAssignmentModel)("ResourceAssignment/GetResourceAssignmentModelListByContactIDDateReturned", Parms).ConfigureAwait(False)
    End Function

End Class
