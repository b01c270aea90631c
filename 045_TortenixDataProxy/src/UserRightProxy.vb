Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports System.Reflection

''' <summary>
''' The groups each user belongs to: the local table tblUserRight, which the sync fills from the
''' "UserRight" routes, and its lookups (with the group's description and the user's name).
''' </summary>
Public Class UserRightProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' The lookups read the master copy of the table when UseMaster is set.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean)
        MyBase.New()
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database Functions"
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim cmd As New ServerObjectReplyContext(Of Boolean)
        cmd.ReplyObject = True

        Dim strTableName As String = "tblUserRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        If Not LocalDatabase.ValidatedObjectList.Contains(strTableName) Then

            Dim LocalVersion As Integer = 1

            Dim LocalObject = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If Not LocalObject.Success Then
                cmd = LocalObject.AsServerObjectReplyContext(False)
                Return cmd
            End If

            Dim LocalTable = LocalDatabase.TableExists(strTableName)
            If Not LocalTable.Success Then Return LocalTable

            If LocalObject.ReplyObject <> LocalVersion OrElse Not LocalTable.ReplyObject Then

                If LocalTable.ReplyObject Then
                    Dim LocalDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "")
                    If Not LocalDrop.Success Then
                        cmd.Success = False
                        cmd.ErrorContext = LocalDrop.ErrorContext
                        Return cmd
                    End If
                End If

                Dim strSQL As New System.Text.StringBuilder
                strSQL.AppendLine("CREATE TABLE " & strTableName & "(")
                strSQL.AppendLine("  [UserRight] [text]  Not NULL Primary Key, ")
                strSQL.AppendLine("  [UserID] [text]  Not NULL, ")
                strSQL.AppendLine("  [UserGroup] [text]  Not NULL, ")
                strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim LocalCreate = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If Not LocalCreate.Success Then
                    cmd.Success = False
                    cmd.ErrorContext = LocalCreate.ErrorContext
                    Return cmd
                End If

                strSQL = New Text.StringBuilder
                strSQL.AppendLine("CREATE INDEX " & strTableName & "_UserID On " & strTableName & " (UserID)")
                LocalCreate = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If Not LocalCreate.Success Then
                    cmd.Success = False
                    cmd.ErrorContext = LocalCreate.ErrorContext
                    Return cmd
                End If

                Dim SyncTable As String
                If LocalObject.ReplyObject = -1 Then
                    SyncTable = "Insert into tblSyncTables values (@TableName, @VersionNo)"
                Else
                    SyncTable = "Update tblSyncTables Set VersionNo = @VersionNo where TableName = @TableName"
                End If
                Using sqlcmd As New SqliteCommand(SyncTable, LocalDatabase.LocalDatabaseConnection)
                    sqlcmd.Parameters.AddWithValue("@TableName", strTableName)
                    sqlcmd.Parameters.AddWithValue("@VersionNo", LocalVersion)
                    sqlcmd.ExecuteNonQuery()
                End Using
                cmd.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add("" & strTableName & "")
        End If

        Return cmd
    End Function

#End Region

#Region "Lookup SQL"
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKUserRightModel
        Dim obj As New LKUserRightModel
        With obj
            .UserRight = Guid.Parse(sdr.Item("UserRight"))
            .UserGroupDsc = sdr.Item("UserGroupDsc")
            .UserID = Guid.Parse(sdr.Item("UserID"))
            .UserGroup = Guid.Parse(sdr.Item("UserGroup"))
            .FirstName = sdr.Item("FirstName")
            .LastName = sdr.Item("LastName")
        End With
        Return obj
    End Function

    ''' <summary>
    ''' A right shows only with its group and its user's contact held locally.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim strTableName As String = "tblUserRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Return "Select tblUserRight.UserRight, tblUserGroup.UserGroupDsc, tblUserRight.UserID, tblUserRight.UserGroup, FirstName, LastName from " & strTableName & " tblUserRight" &
            " inner join tblUserGroup on tblUserGroup.UserGroup = tblUserRight.UserGroup" &
            " inner join tblContact on tblContact.ContactID = tblUserRight.UserID"
    End Function

#End Region

#Region "GetToSyncAsync"

    Public Async Function GetUserRightToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of UserRightModel))
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If lkcmd.Success Then
            Return Await Me.GetToSyncAsync(Of UserRightModel)("UserRight", lkcmd.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim cmd As New ServerLKModelListReplyContext(Of UserRightModel)
            cmd.SetError(lkcmd.ErrorContext, "")
            Return cmd
        End If
    End Function
#End Region

#Region "UpdateListToSyncAsync"

    Public Async Function UpdateUserRightListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserRightModels As List(Of UserRightModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblUserRight"
        If UseMasterDatabase = True Then strTableName &= "Master"

        Dim cmdCheckIfExist As New SqliteCommand("Select [UserRight] from " & strTableName & " where UserRight = @UserRight", LocalDatabase.LocalDatabaseConnection)
        cmdCheckIfExist.CommandType = CommandType.Text

        Dim cmdUpdate As New SqliteCommand("Update " & strTableName & " Set [UserID] = @UserID,[UserGroup] = @UserGroup,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where [UserRight] = @UserRight", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = CommandType.Text

        Dim cmdInsert As New SqliteCommand("Insert into " & strTableName & "([UserRight],[UserID],[UserGroup],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserRight,@UserID,@UserGroup,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = CommandType.Text

        Dim cmd As New ServerReplyContext
        Try
            For Each m In syncUserRightModels
                Dim blnUpdate As Boolean = False
                If Not LocalDatabase.IsNewDatabase Then
                    cmdCheckIfExist.Parameters.Clear()
                    cmdCheckIfExist.Parameters.AddWithValue("@UserRight", m.UserRight.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await cmdCheckIfExist.ExecuteReaderAsync
                            While sdr.Read
                                blnUpdate = True
                            End While
                        End Using
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheckIfExist)
                        Return cmd
                    End Try
                End If

                Dim sqlcmd As SqliteCommand = If(blnUpdate, cmdUpdate, cmdInsert)
                Try
                    sqlcmd.Parameters.Clear()
                    sqlcmd.Parameters.AddWithValue("@UserRight", m.UserRight.ToString)
                    sqlcmd.Parameters.AddWithValue("@UserID", m.UserID.ToString)
                    sqlcmd.Parameters.AddWithValue("@UserGroup", m.UserGroup.ToString)
                    If RecordInSync Then
                        sqlcmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        sqlcmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        sqlcmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        sqlcmd.Parameters.AddWithValue("@LastSyncDateTime", DBNull.Value)
                    End If
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    Return cmd
                End Try
            Next
        Catch ex As Exception
            cmd.Success = False
            cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            cmd.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Return cmd
        Finally
            cmdCheckIfExist.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try

        Return cmd
    End Function
#End Region

#Region "DeleteToSyncAsync"
    Public Async Function DeleteUserRightToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserRight As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblUserRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Dim cmd As New ServerReplyContext
        Dim strSQL As String
        If RecordInSync Then
            strSQL = "Delete from " & strTableName & " where [UserRight] = @UserRight"
        Else
            strSQL = "Update " & strTableName & " Set RecordDeleted = 1 where [UserRight] = @UserRight"
        End If
        Using sqlcmd As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
            sqlcmd.CommandType = CommandType.Text
            Try
                sqlcmd.Parameters.AddWithValue("@UserRight", UserRight.ToString)
                Await sqlcmd.ExecuteNonQueryAsync
            Catch ex As Exception
                cmd.Success = False
                cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
            End Try
        End Using
        Return cmd
    End Function
#End Region

#Region "UserRightLookupAsync"
    ''' <summary>
    ''' Predicate is a where clause on the lookup's columns, as "tblUserRight.UserID='...'".
    ''' </summary>
    Public Async Function UserRightLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKUserRightModel))
        Dim cmd As New ServerLKModelListReplyContext(Of LKUserRightModel)

        Dim Validate = ValidateLocalTable(UseMasterDatabase)
        If Not Validate.Success Then
            cmd.Success = False
            cmd.ErrorContext = Validate.ErrorContext
            Return cmd
        End If

        Dim strLookupSortOrder As String = GetLookupListSortOrder()
        If strLookupSortOrder = "" Then strLookupSortOrder = "order by tblUserGroup.UserGroupDsc"

        Dim strPredicate As String = LookupSQL()
        If Predicate = "" Then
            strPredicate = strPredicate & " where tblUserRight.RecordDeleted = 0 " & strLookupSortOrder
        Else
            strPredicate = strPredicate & " where (" & Predicate & ") and tblUserRight.RecordDeleted = 0 " & strLookupSortOrder
        End If

        Using lulist As New SqliteCommand(strPredicate, LocalDatabase.LocalDatabaseConnection)
            Try
                lulist.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await lulist.ExecuteReaderAsync
                    While sdr.Read
                        cmd.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                cmd.Success = False
                cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lulist)
            End Try
        End Using
        Return cmd
    End Function
#End Region

#Region "UserRightLookupItemAsync"
    Public Async Function UserRightLookupItemAsync(ByVal ID As Guid) As Task(Of Xperios.Core.ServerLKModelReplyContext(Of LKUserRightModel))
        Dim cmd As New Xperios.Core.ServerLKModelReplyContext(Of LKUserRightModel)

        Dim Validate = ValidateLocalTable(UseMasterDatabase)
        If Not Validate.Success Then
            cmd.Success = False
            cmd.ErrorContext = Validate.ErrorContext
            Return cmd
        End If

        Using sqlcmd As New SqliteCommand(LookupSQL() & " where tblUserRight.UserRight = @UserRight and tblUserRight.RecordDeleted = 0", LocalDatabase.LocalDatabaseConnection)
            Try
                sqlcmd.CommandType = CommandType.Text
                sqlcmd.Parameters.AddWithValue("@UserRight", ID.ToString)
                Using sdr As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync
                    While sdr.Read
                        cmd.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                cmd.Success = False
                cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
            End Try
        End Using
        Return cmd
    End Function
#End Region

End Class
