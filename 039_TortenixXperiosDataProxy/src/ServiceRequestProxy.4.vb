' Writes a batch of service request models into a local SQLite table, inserting rows whose key is
' new and updating rows whose key already exists. Three commands (existence check, update and
' insert) are built once against a single transaction and reused for every model, with their
' parameters cleared and refilled each time. The RecordInSync flag decides how the modification
' and last-sync timestamps are written. The first failure stops the batch and returns an error
' context before the commit, so nothing from the batch is committed. The target table is either
' the working table or its Master copy, depending on UseMasterDatabase.
Imports System.Diagnostics.Metrics
Imports System.IO.Compression
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.ConstrainedExecution
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Microsoft.VisualBasic.ApplicationServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' RecordInSync set to True marks the rows as matching the server: the modified time is cleared
    ''' and the sync time is set to now. False marks them as local edits: the modified time is set
    ''' to now and the model's own sync time is kept. An empty list runs no commands and commits an
    ''' empty transaction.
    ''' </summary>
    Public Async Function UpdateServiceRequestListToSyncAsync(RecordInSync As Boolean, ServiceRequestModels As List(Of ServiceRequestModel)) As Task(Of ServerReplyContext)


        Dim ReplyContext As New ServerReplyContext
        ' The table name is built only from this literal, plus an optional suffix. For example,
        ' UseMasterDatabase True gives "tblServiceRequestMaster", and False leaves
        ' "tblServiceRequest".
        Dim TableSuffix As String = "tblServiceRequest"

        If Me.UseMasterDatabase = True Then
            TableSuffix &= "Master"
        End If

        Using myProxyDatabaseConnection As New DatabaseConnection
            ' Every command below is bound to this transaction, so the whole batch commits
            ' together. In Microsoft.Data.Sqlite the True argument requests a deferred
            ' transaction, which takes its locks only when the first statement runs.
            Using CoreTransaction = myProxyDatabaseConnection.Connection.BeginTransaction(True)
                ' All three commands are created once, before the loop, and reused for every
                ' model. Only their parameter values change per row.
                Dim TestRecordExistence As SqliteCommand
                Dim TestRecordUpdate As SqliteCommand
                Dim TestRecordInsert As SqliteCommand


                ' A key exists if this query returns at least one row. The selected column is
                ' never read.
                TestRecordExistence = New SqliteCommand("Select [ServiceRequest] from " & TableSuffix & " where ServiceRequest = @ServiceRequest", myProxyDatabaseConnection.Connection, CoreTransaction)
                TestRecordExistence.CommandType = CommandType.Text

                ' The WHERE clause and the SET list share the @ServiceRequest parameter, so the
                ' key is rewritten with its own value. RecordDeleted is not in the SET list, so an
                ' update keeps whatever deleted flag the row already had.
                TestRecordUpdate = New SqliteCommand("Update " & TableSuffix & " Set [ServiceRequest] = @ServiceRequest,[ContactCategory] = @ContactCategory,[VenueID] = @VenueID,[Debtor] = @Debtor,[Booker] = @Booker,[ServiceType] = @ServiceType,[AcademicYear] = @AcademicYear,[RequestDate] = @RequestDate,[Status] = @Status,[ProspectusItem] = @ProspectusItem,[ResourceGroup] = @ResourceGroup,[ResourceID] = @ResourceID,[ActivityRate] = @ActivityRate,[FromDate] = @FromDate,[Quantity] = @Quantity,[Duration] = @Duration,[TermRequired1] = @TermRequired1,[TermRequired2] = @TermRequired2,[TermRequired3] = @TermRequired3,[TermRequired4] = @TermRequired4,[TermRequired5] = @TermRequired5,[TermRequired6] = @TermRequired6,[DateApprovedByTeacher] = @DateApprovedByTeacher,[DateProcessed] = @DateProcessed,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ServiceRequest]= @ServiceRequest", myProxyDatabaseConnection.Connection, CoreTransaction)
                TestRecordUpdate.CommandType = CommandType.Text

                ' The column list and the values list must stay in the same order. RecordDeleted
                ' is given the literal 0 rather than a parameter, so every newly inserted row
                ' starts as not deleted.
                TestRecordInsert = New SqliteCommand("Insert into " & TableSuffix & "(" & _
                              "[ServiceRequest]," & _
                              "[ContactCategory]," & _
                              "[VenueID]," & _
                              "[Debtor]," & _
                              "[Booker]," & _
                              "[ServiceType]," & _
                              "[AcademicYear]," & _
                              "[RequestDate]," & _
                              "[Status]," & _
                              "[ProspectusItem]," & _
                              "[ResourceGroup]," & _
                              "[ResourceID]," & _
                              "[ActivityRate]," & _
                              "[FromDate]," & _
                              "[Quantity]," & _
                              "[Duration]," & _
                              "[TermRequired1]," & _
                              "[TermRequired2]," & _
                              "[TermRequired3]," & _
                              "[TermRequired4]," & _
                              "[TermRequired5]," & _
                              "[TermRequired6]," & _
                              "[DateApprovedByTeacher]," & _
                              "[DateProcessed]," & _
                              "[Notes]," & _
                              "[ModifiedDateTime]," & _
                              "[LastSyncDateTime]," & _
                              "[RecordDeleted]" & _
                              ") values (" & _
                              "@ServiceRequest," & _
                              "@ContactCategory," & _
                              "@VenueID," & _
                              "@Debtor," & _
                              "@Booker," & _
                              "@ServiceType," & _
                              "@AcademicYear," & _
                              "@RequestDate," & _
                              "@Status," & _
                              "@ProspectusItem," & _
                              "@ResourceGroup," & _
                              "@ResourceID," & _
                              "@ActivityRate," & _
                              "@FromDate," & _
                              "@Quantity," & _
                              "@Duration," & _
                              "@TermRequired1," & _
                              "@TermRequired2," & _
                              "@TermRequired3," & _
                              "@TermRequired4," & _
                              "@TermRequired5," & _
                              "@TermRequired6," & _
                              "@DateApprovedByTeacher," & _
                              "@DateProcessed," & _
                              "@Notes," & _
                              "@ModifiedDateTime," & _
                              "@LastSyncDateTime," & _
                              "0)", myProxyDatabaseConnection.Connection, CoreTransaction)
                TestRecordInsert.CommandType = CommandType.Text

                Try

                    ' Models are handled one at a time, in list order. Each one costs a lookup
                    ' plus either an update or an insert, all inside the same transaction.
                    For Each oServiceRequest In ServiceRequestModels

                        Dim ExistFlag As Boolean = False
                        ' The command is reused across iterations, so without this Clear each
                        ' AddWithValue call would add another @ServiceRequest parameter on top of
                        ' the last one.
                        TestRecordExistence.Parameters.Clear()
                        ' The key is bound as text from ToString, so the lookup compares against
                        ' the string form of the key. The update and insert bind it the same way.
                        TestRecordExistence.Parameters.AddWithValue("@ServiceRequest", oServiceRequest.ServiceRequest.ToString)

                        Try
                            ' The reader is drained fully, so more than one matching row still
                            ' just leaves ExistFlag True. The reader is disposed before the update
                            ' or insert runs on the same connection.
                            Using reader As SqliteDataReader = Await TestRecordExistence.ExecuteReaderAsync
                                Do While reader.Read()
                                    ExistFlag = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ' A failed lookup returns at once with the lookup command documented
                            ' in the error. Because the method leaves before Commit, the
                            ' transaction is disposed uncommitted and earlier rows in the batch
                            ' are not kept.
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(TestRecordExistence)
                            Return ReplyContext
                        End Try


                        ' The branch is chosen from the lookup result. For example, a key already
                        ' in the table goes to the update, and a key that is not goes to the
                        ' insert.
                        If ExistFlag = True Then
                            ' This is cleared for the same reason as the lookup: the command's
                            ' parameters would otherwise build up across iterations.
                            TestRecordUpdate.Parameters.Clear()

                            Try
                                TestRecordUpdate.Parameters.AddWithValue("@ServiceRequest", oServiceRequest.ServiceRequest.ToString)
                                TestRecordUpdate.Parameters.AddWithValue("@ContactCategory", oServiceRequest.ContactCategory)
                                ' Optional fields go through SetSQLiteNullable with a type name,
                                ' while the required fields in the next lines are bound through
                                ' ToString or passed directly.
                                TestRecordUpdate.Parameters.AddWithValue("@VenueID", CoreFunctions.SetSQLiteNullable(oServiceRequest.VenueID, "Guid"))
                                TestRecordUpdate.Parameters.AddWithValue("@Debtor", oServiceRequest.Debtor.ToString())
                                TestRecordUpdate.Parameters.AddWithValue("@Booker", oServiceRequest.Booker.ToString())
                                TestRecordUpdate.Parameters.AddWithValue("@ServiceType", oServiceRequest.ServiceType.ToString())
                                TestRecordUpdate.Parameters.AddWithValue("@AcademicYear", oServiceRequest.AcademicYear.ToString())
                                ' ToLocalTime leaves a Local-kind value unchanged and treats an
                                ' Unspecified-kind value as UTC. The result is stored as text with
                                ' millisecond precision in the same pattern used for the other
                                ' timestamps here.
                                TestRecordUpdate.Parameters.AddWithValue("@RequestDate", $"{oServiceRequest.RequestDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                TestRecordUpdate.Parameters.AddWithValue("@Status", oServiceRequest.Status)
                                TestRecordUpdate.Parameters.AddWithValue("@ProspectusItem", CoreFunctions.SetSQLiteNullable(oServiceRequest.ProspectusItem, "Guid"))
                                TestRecordUpdate.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(oServiceRequest.ResourceGroup, "Guid"))
                                TestRecordUpdate.Parameters.AddWithValue("@ResourceID", CoreFunctions.SetSQLiteNullable(oServiceRequest.ResourceID, "Guid"))
                                TestRecordUpdate.Parameters.AddWithValue("@ActivityRate", oServiceRequest.ActivityRate.ToString())
                                TestRecordUpdate.Parameters.AddWithValue("@FromDate", CoreFunctions.SetSQLiteNullable(oServiceRequest.FromDate, "DateTime"))
                                TestRecordUpdate.Parameters.AddWithValue("@Quantity", oServiceRequest.Quantity)
                                TestRecordUpdate.Parameters.AddWithValue("@Duration", oServiceRequest.Duration)
                                TestRecordUpdate.Parameters.AddWithValue("@TermRequired1", oServiceRequest.TermRequired1)
                                TestRecordUpdate.Parameters.AddWithValue("@TermRequired2", oServiceRequest.TermRequired2)
                                TestRecordUpdate.Parameters.AddWithValue("@TermRequired3", oServiceRequest.TermRequired3)
                                TestRecordUpdate.Parameters.AddWithValue("@TermRequired4", oServiceRequest.TermRequired4)
                                TestRecordUpdate.Parameters.AddWithValue("@TermRequired5", oServiceRequest.TermRequired5)
                                TestRecordUpdate.Parameters.AddWithValue("@TermRequired6", oServiceRequest.TermRequired6)
                                TestRecordUpdate.Parameters.AddWithValue("@DateApprovedByTeacher", CoreFunctions.SetSQLiteNullable(oServiceRequest.DateApprovedByTeacher, "DateTime"))
                                TestRecordUpdate.Parameters.AddWithValue("@DateProcessed", CoreFunctions.SetSQLiteNullable(oServiceRequest.DateProcessed, "DateTime"))
                                TestRecordUpdate.Parameters.AddWithValue("@Notes", oServiceRequest.Notes)

                                ' When the batch is in sync, ModifiedDateTime becomes NULL and
                                ' LastSyncDateTime is stamped with the current local time.
                                ' Otherwise the current time goes into ModifiedDateTime and the
                                ' model's own sync time is written back.
                                If RecordInSync = True Then
                                    TestRecordUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    TestRecordUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    TestRecordUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' In this branch the sync time comes from the model, not from
                                    ' the clock, so an offline edit does not move the last-sync
                                    ' point forward.
                                    TestRecordUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{oServiceRequest.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The update matches on the key the lookup just found, inside the
                                ' same transaction.
                                Await TestRecordUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                                ' The failing update command is documented for the error report,
                                ' so the message shows which command failed.
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(TestRecordUpdate)
                                Return ReplyContext
                            End Try
                        Else
                            Try
                                ' The insert clears its parameters inside the Try, unlike the
                                ' update, so a failure here is reported with the insert command
                                ' documented.
                                TestRecordInsert.Parameters.Clear()
                                TestRecordInsert.Parameters.AddWithValue("@ServiceRequest", oServiceRequest.ServiceRequest.ToString)
                                TestRecordInsert.Parameters.AddWithValue("@ContactCategory", oServiceRequest.ContactCategory)
                                TestRecordInsert.Parameters.AddWithValue("@VenueID", CoreFunctions.SetSQLiteNullable(oServiceRequest.VenueID, "Guid"))
                                TestRecordInsert.Parameters.AddWithValue("@Debtor", oServiceRequest.Debtor.ToString())
                                TestRecordInsert.Parameters.AddWithValue("@Booker", oServiceRequest.Booker.ToString())
                                TestRecordInsert.Parameters.AddWithValue("@ServiceType", oServiceRequest.ServiceType.ToString())
                                TestRecordInsert.Parameters.AddWithValue("@AcademicYear", oServiceRequest.AcademicYear.ToString())
                                ' The insert binds every value exactly as the update does, so a
                                ' row ends up the same whether it was first inserted or later
                                ' updated. The one difference is RecordDeleted, which is set only
                                ' on insert.
                                TestRecordInsert.Parameters.AddWithValue("@RequestDate", $"{oServiceRequest.RequestDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                TestRecordInsert.Parameters.AddWithValue("@Status", oServiceRequest.Status)
                                TestRecordInsert.Parameters.AddWithValue("@ProspectusItem", CoreFunctions.SetSQLiteNullable(oServiceRequest.ProspectusItem, "Guid"))
                                TestRecordInsert.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(oServiceRequest.ResourceGroup, "Guid"))
                                TestRecordInsert.Parameters.AddWithValue("@ResourceID", CoreFunctions.SetSQLiteNullable(oServiceRequest.ResourceID, "Guid"))
                                TestRecordInsert.Parameters.AddWithValue("@ActivityRate", oServiceRequest.ActivityRate.ToString())
                                TestRecordInsert.Parameters.AddWithValue("@FromDate", CoreFunctions.SetSQLiteNullable(oServiceRequest.FromDate, "DateTime"))
                                TestRecordInsert.Parameters.AddWithValue("@Quantity", oServiceRequest.Quantity)
                                TestRecordInsert.Parameters.AddWithValue("@Duration", oServiceRequest.Duration)
                                TestRecordInsert.Parameters.AddWithValue("@TermRequired1", oServiceRequest.TermRequired1)
                                TestRecordInsert.Parameters.AddWithValue("@TermRequired2", oServiceRequest.TermRequired2)
                                TestRecordInsert.Parameters.AddWithValue("@TermRequired3", oServiceRequest.TermRequired3)
                                TestRecordInsert.Parameters.AddWithValue("@TermRequired4", oServiceRequest.TermRequired4)
                                TestRecordInsert.Parameters.AddWithValue("@TermRequired5", oServiceRequest.TermRequired5)
                                TestRecordInsert.Parameters.AddWithValue("@TermRequired6", oServiceRequest.TermRequired6)
                                TestRecordInsert.Parameters.AddWithValue("@DateApprovedByTeacher", CoreFunctions.SetSQLiteNullable(oServiceRequest.DateApprovedByTeacher, "DateTime"))
                                TestRecordInsert.Parameters.AddWithValue("@DateProcessed", CoreFunctions.SetSQLiteNullable(oServiceRequest.DateProcessed, "DateTime"))
                                TestRecordInsert.Parameters.AddWithValue("@Notes", oServiceRequest.Notes)

                                If RecordInSync = True Then
                                    ' The same timestamp rules as the update branch apply, so a
                                    ' new row's ModifiedDateTime is NULL only when the batch is
                                    ' marked in sync.
                                    TestRecordInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    TestRecordInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    TestRecordInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    TestRecordInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{oServiceRequest.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The insert goes into the same transaction. The insert is not
                                ' retried, so a row with the same key inserted by another writer
                                ' after the lookup would make this insert fail only if the table
                                ' enforces the key as unique.
                                Await TestRecordInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(TestRecordInsert)
                                ' Like the two failures above, this returns before Commit, so rows
                                ' written before this insert are rolled back.
                                Return ReplyContext
                            End Try
                        End If

                    Next

                Catch ex As Exception
                    ' Anything thrown outside the three inner handlers lands here. The connection
                    ' string is reported instead of a command, and the method returns before Commit.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                    ' Here the report holds the connection string, not a command, because any of
                    ' the three commands could have been running when the exception was thrown.
                    ReplyContext.ErrorContext.AdditionalInformation = $"Connection String : {myProxyDatabaseConnection.Connection.ConnectionString}"
                    Return ReplyContext
                End Try

                ' Only reached when the loop completes. The failure paths return before it.
                CoreTransaction.Commit()

            End Using
        End Using

        ' On the success path the method sets no field on ReplyContext, so Success is whatever the
        ' ServerReplyContext constructor leaves it as. ErrorContext is filled only on the failure
        ' paths.
        Return ReplyContext

    End Function


End Class
