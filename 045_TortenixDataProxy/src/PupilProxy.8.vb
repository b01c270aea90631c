' Deletes and looks up pupil rows in the local SQLite store, working on tblPupil or on
' tblPupilMaster when UseMasterDatabase is set. Each method first calls ValidateLocalTable, and if
' that fails it returns that error without running any SQL. Deletion is either a physical DELETE
' (RecordInSync true) or a soft delete that sets RecordDeleted = 1, and both lookups filter on
' RecordDeleted = 0, so either path hides the pupil from them. Lookups extend the LookupSQL text
' and map rows through ReadLookup. Exceptions are caught and returned inside the reply, together
' with the documented command, rather than thrown.
Imports System.Collections.Generic
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' With RecordInSync true the row is removed outright. Otherwise the row stays stored but
    ''' flagged RecordDeleted = 1, which the lookups below exclude.
    ''' </summary>
    Public Async Function DeletePupilToSyncAsync(RecordInSync As Boolean, PupilID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SR.Success Then
            Dim SQLstr As String = "tblPupil"
            ' A table name cannot be bound as a parameter, so the suffix is concatenated:
            ' "tblPupil" becomes "tblPupilMaster".
            If UseMasterDatabase Then SQLstr += "Master"

            ' Only a caught exception sets Success to False here. Otherwise the reply is returned
            ' exactly as constructed.
            Dim SRC As New ServerReplyContext
            If RecordInSync Then

                Using SC As New SqliteCommand("Delete from " & SQLstr & " where [PupilID] = @PupilID", LocalDatabase.LocalDatabaseConnection)
                    SC.CommandType = CommandType.Text
                    Try
                        ' The Guid is bound in its hyphenated string form, so a match depends on
                        ' PupilID holding that same text.
                        SC.Parameters.AddWithValue("@PupilID", PupilID.ToString)
                        Await SC.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        ' Attaches the command text and its parameters to the error so the failing
                        ' statement can be inspected.
                        SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SC)
                    End Try
                End Using
            Else
                Using SC As New SqliteCommand("Update " & SQLstr & " Set RecordDeleted = 1 where [PupilID] = @PupilID", LocalDatabase.LocalDatabaseConnection)
                    SC.CommandType = CommandType.Text
                    Try
                        SC.Parameters.AddWithValue("@PupilID", PupilID.ToString)
                        Await SC.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SC)
                    End Try
                End Using
            End If

            Return SRC
        Else
            Return SR.ToServerReplyContext
        End If


    End Function
    ''' <summary>
    ''' Same two deletion modes as the single-pupil version, applied to every ID in syncPupilIDGuids
    ''' in one statement.
    ''' </summary>
    Public Async Function DeletePupilListToSyncAsync(RecordInSync As Boolean, syncPupilIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SR.Success Then
            Dim SQLstr As String = "tblPupil"
            If UseMasterDatabase Then SQLstr += "Master"

            Dim pupilIDs As String = ""
            ' Builds a quoted, comma-separated literal list; for example, two Guids give
            ' 'g1','g2'. The IDs are inlined rather than bound, so these commands carry no
            ' parameters. An empty list leaves the IN clause with nothing inside.
            For Each pupilID As Guid In syncPupilIDGuids
                If pupilIDs <> "" Then pupilIDs += ","
                pupilIDs += "'" & pupilID.ToString & "'"
            Next

            Dim SRC As New ServerReplyContext
            If RecordInSync Then

                Using SC As New SqliteCommand("Delete from " & SQLstr & " where [PupilID] In (" & pupilIDs & ")", LocalDatabase.LocalDatabaseConnection)
                    SC.CommandType = CommandType.Text
                    Try
                        Await SC.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SC)
                    End Try
                End Using
            Else
                Using SC As New SqliteCommand("Update " & SQLstr & " Set RecordDeleted = 1 where [PupilID] In (" & pupilIDs & ")", LocalDatabase.LocalDatabaseConnection)
                    SC.CommandType = CommandType.Text
                    Try
                        Await SC.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SC)
                    End Try
                End Using
            End If

            Return SRC
        Else
            Return SR.ToServerReplyContext
        End If


    End Function

    ''' <summary>
    ''' Returns all non-deleted pupils as lookup models. Predicate is a raw SQL condition that is
    ''' ANDed with the deletion filter.
    ''' </summary>
    Public Async Function PupilLookupAsync(Optional Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim SRC As New ServerLKModelListReplyContext(Of LKPupilModel)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim SQLstr As String = "tblPupil"
        If UseMasterDatabase Then SQLstr += "Master"

        If SR.Success Then
            Dim SQLCmd As String = ""

            Dim SortOrder As String = GetLookupListSortOrder()
            ' When GetLookupListSortOrder gives no order, results fall back to sorting by PupilNo,
            ' qualified with the chosen table name.
            If SortOrder = "" Then SortOrder = "order by " & SQLstr & ".PupilNo"

            SQLCmd = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                SQLCmd += " where " & SQLstr & ".RecordDeleted = 0 " & SortOrder
            Else
                ' Predicate is wrapped in parentheses so that an OR inside it cannot bypass the
                ' RecordDeleted = 0 filter.
                SQLCmd += " where (" & Predicate & ") and " & SQLstr & ".RecordDeleted = 0 " & SortOrder
            End If

            Using SC As New SqliteCommand(SQLCmd, LocalDatabase.LocalDatabaseConnection)
                Try
                    SC.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await SC.ExecuteReaderAsync
                        Do While rdr.Read
                            SRC.ModelList.Add(ReadLookup(rdr))
                        Loop
                    End Using
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SC)
                    ' On failure ModelList may still hold the rows read before the exception was
                    ' raised.
                    Return SRC
                End Try
            End Using
        Else
            ' Validation failed, so no query runs and the reply carries an empty ModelList.
            SRC.Success = False
            SRC.ErrorContext = SR.ErrorContext
        End If

        Return SRC
    End Function
    ''' <summary>
    ''' Fetches one non-deleted pupil by ID as a lookup model.
    ''' </summary>
    Public Async Function PupilLookupItemAsync(ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPupilModel))

        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If SR.Success Then

            Dim SQLstr As String = "tblPupil"
            If UseMasterDatabase Then SQLstr += "Master"

            Dim SRC As New ServerLKModelReplyContext(Of LKPupilModel)
            ' The ID is formatted straight into the SQL text. PupilID is left unqualified, unlike
            ' RecordDeleted, which is prefixed with the table name.
            Using SC As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where PupilID = '{0}' and " & SQLstr & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    SC.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await SC.ExecuteReaderAsync
                        ' If several rows matched, the last one read wins. If none match, Model
                        ' stays as constructed and Success is not changed.
                        Do While rdr.Read
                            SRC.Model = ReadLookup(rdr)
                        Loop
                    End Using
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    SRC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SC)
                    Return SRC
                End Try
            End Using
            Return SRC
        Else
            ' Validation failure is reported through a new reply that carries the validator's
            ' error context.
            Return New ServerLKModelReplyContext(Of LKPupilModel) With {.Success = False, .ErrorContext = SR.ErrorContext}
        End If

    End Function

End Class
