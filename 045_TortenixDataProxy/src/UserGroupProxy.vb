' Constructs the proxy, keeps the local SQLite user group table at its expected schema version,
' and supplies the shared SELECT text and row mapper used by the lookup methods.
' ValidateLocalTable is called before any local read or write. It records each checked table name
' in LocalDatabase.ValidatedObjectList, so the version check runs only once per name while that
' list holds it.
Imports Newtonsoft.Json
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy


    Public Sub New()
    End Sub

    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns a reply whose ReplyObject is True when the table was already valid and False when it
    ''' was just created or rebuilt; Success is False, with an error context, if any step fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim lResult As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"

        If Not LocalDatabase.ValidatedObjectList.Contains(tableName) Then
            '-----Specify the current version of the table to the system----
            '    This is the version if rebuilding the structure from scratch
            Dim iCurrentVersionNo As Integer = 1
            '----------------------------------------------------------
            Dim vrn = LocalDatabase.GetLocalObjectVersionNo(tableName)
            If Not vrn.Success Then
                lResult = vrn.asServerObjectReplyContext(False)
                Return lResult
            End If
            Dim trn = LocalDatabase.TableExists(tableName)
            If Not trn.Success Then Return trn
            ' A stored version other than 1, or a missing table, triggers a rebuild; for example,
            ' a recorded 0 drops the existing table and all its rows before recreating it.
            If vrn.ReplyObject <> iCurrentVersionNo OrElse Not trn.ReplyObject Then

                If trn.ReplyObject Then
                    Dim ddl = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName)
                    If Not ddl.Success Then
                        lResult.Success = False
                        lResult.ErrorContext = ddl.ErrorContext
                        Return lResult
                    End If
                End If

                '*****Create the required table***** 
                Dim ddlSB As New StringBuilder
                ddlSB.AppendLine("CREATE TABLE " & tableName & "(")
                ddlSB.AppendLine("  [UserGroup] [text]  Not NULL Primary Key, ")
                ddlSB.AppendLine("  [UserGroupDsc] [nvarchar]  Not NULL, ")
                ddlSB.AppendLine("  [Archive] [bit]  Not NULL, ")
                ddlSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ddlSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                ddlSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createDdl = LocalDatabase.ExecuteLocalSQL(ddlSB.ToString)
                If Not createDdl.Success Then
                    lResult.Success = False
                    lResult.ErrorContext = createDdl.ErrorContext
                    Return lResult
                End If
                '**************************************

                '*****Record the current version number in the SyncTable*****
                If vrn.ReplyObject = -1 Then
                    ' A version of -1 leads to inserting a new tblSyncTables row; any other value
                    ' updates the existing row. The literal 1 in both statements must track
                    ' iCurrentVersionNo, because the stored number is compared with it on the next
                    ' check.
                    createDdl = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "',1)")
                    If Not createDdl.Success Then
                        lResult.Success = False
                        lResult.ErrorContext = createDdl.ErrorContext
                        Return lResult
                    End If
                Else
                    createDdl = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & tableName & "'")
                    If Not createDdl.Success Then
                        lResult.Success = False
                        lResult.ErrorContext = createDdl.ErrorContext
                        Return lResult
                    End If
                End If
                '**************************************
                lResult.ReplyObject = False
            End If
            ' Reached only when every step succeeded, so a failed check is retried on the next
            ' call.
            LocalDatabase.ValidatedObjectList.Add(tableName)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Expects the UserGroup column to hold GUID text and Archive to convert to Boolean; a row that
    ''' breaks either throws, and the calling lookup methods catch that exception.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKUserGroupModel
        Dim lookupItem As New LKUserGroupModel With {
            .UserGroup = Guid.Parse(CType(sdr("UserGroup"), String)),
            .UserGroupDsc = CType(sdr("UserGroupDsc"), String),
            .Archive = CType(sdr("Archive"), Boolean)
        }
        Return lookupItem
    End Function
    ''' <summary>
    ''' Returns the bare SELECT with no WHERE clause, so callers append their own conditions.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"
        Return "Select * from " & tableName
    End Function
End Class
