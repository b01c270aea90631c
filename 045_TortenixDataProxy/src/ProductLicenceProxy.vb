Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports System.Reflection

''' <summary>
''' The licences a customer holds for each product (tblProductLicence): the local lookup table
''' the customer record card's licence list and lookups read, kept in step by the sync calls.
''' Written as the other lookup proxies are (UserGroupRightProxy); keys are passed as parameters.
''' </summary>
Public Class ProductLicenceProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#End Region

#Region "Local Database Functions"
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim cmd As New ServerObjectReplyContext(Of Boolean)
        cmd.ReplyObject = True

        Dim strTableName As String = "tblProductLicence"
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
                strSQL.AppendLine("  [ProductLicence] [text]  Not NULL Primary Key, ")
                strSQL.AppendLine("  [CustomerID] [text]  Not NULL, ")
                strSQL.AppendLine("  [ProductID] [text]  Not NULL, ")
                strSQL.AppendLine("  [NoOfLicences] [int]  Not NULL, ")
                strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim LocalCreate = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If Not LocalCreate.Success Then
                    cmd.Success = False
                    cmd.ErrorContext = LocalCreate.ErrorContext
                    Return cmd
                End If

                LocalCreate = LocalDatabase.ExecuteLocalSQL("CREATE INDEX " & strTableName & "_CustomerID On " & strTableName & " (CustomerID)")
                If Not LocalCreate.Success Then
                    cmd.Success = False
                    cmd.ErrorContext = LocalCreate.ErrorContext
                    Return cmd
                End If

                If LocalObject.ReplyObject = -1 Then
                    LocalCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values (@TableName,@VersionNo)", New SqliteParameter("@TableName", strTableName), New SqliteParameter("@VersionNo", LocalVersion))
                    If Not LocalCreate.Success Then
                        cmd.Success = False
                        cmd.ErrorContext = LocalCreate.ErrorContext
                        Return cmd
                    End If
                Else
                    LocalCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=@VersionNo where TableName = @TableName", New SqliteParameter("@TableName", strTableName), New SqliteParameter("@VersionNo", LocalVersion))
                    If Not LocalCreate.Success Then
                        cmd.Success = False
                        cmd.ErrorContext = LocalCreate.ErrorContext
                        Return cmd
                    End If
                End If
                cmd.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add("" & strTableName & "")
        End If

        Return cmd
    End Function
#End Region

#Region "Lookup SQL"
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKProductLicenceModel
        Dim obj As New LKProductLicenceModel
        With obj
            .ProductLicence = Guid.Parse(sdr.Item("ProductLicence"))
            .CustomerID = Guid.Parse(sdr.Item("CustomerID"))
            .ProductID = Guid.Parse(sdr.Item("ProductID"))
            .NoOfLicences = sdr.Item("NoOfLicences")
        End With
        Return obj
    End Function

    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim strTableName As String = "tblProductLicence"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Return "Select * from " & strTableName & ""
    End Function
#End Region

#Region "UpdateToSyncAsync"
    Public Async Function UpdateProductLicenceToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncProductLicenceModel As syncProductLicenceModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await Me.UpdateProductLicenceListToSyncAsync(RecordInSync, New List(Of syncProductLicenceModel) From {syncProductLicenceModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Each licence row is updated when it is held locally and inserted otherwise. RecordInSync
    ''' stamps the row as synchronised now; otherwise it is stamped as changed locally.
    ''' </summary>
    Public Async Function UpdateProductLicenceListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncProductLicenceModels As List(Of syncProductLicenceModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblProductLicence"
        If UseMasterDatabase = True Then strTableName &= "Master"

        Dim cmd As New ServerReplyContext
        For Each m In syncProductLicenceModels
            Dim blnUpdate As Boolean = False
            If Not LocalDatabase.IsNewDatabase Then
                Using cmdCheckIfExist As New SqliteCommand("Select [ProductLicence] from " & strTableName & " where ProductLicence = @ProductLicence", LocalDatabase.LocalDatabaseConnection)
                    Try
                        cmdCheckIfExist.Parameters.AddWithValue("@ProductLicence", m.ProductLicence.ToString)
                        Using sdr As SqliteDataReader = Await cmdCheckIfExist.ExecuteReaderAsync
                            blnUpdate = sdr.Read
                        End Using
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheckIfExist)
                        Return cmd
                    End Try
                End Using
            End If

            Dim SQL As String
            If blnUpdate Then
                SQL = "Update " & strTableName & " Set [CustomerID] = @CustomerID,[ProductID] = @ProductID,[NoOfLicences] = @NoOfLicences,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where [ProductLicence] = @ProductLicence"
            Else
                SQL = "Insert into " & strTableName & "([ProductLicence],[CustomerID],[ProductID],[NoOfLicences],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProductLicence,@CustomerID,@ProductID,@NoOfLicences,@ModifiedDateTime,@LastSyncDateTime,0)"
            End If
            Using cmdWrite As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdWrite.Parameters.AddWithValue("@ProductLicence", m.ProductLicence.ToString)
                    cmdWrite.Parameters.AddWithValue("@CustomerID", m.CustomerID.ToString)
                    cmdWrite.Parameters.AddWithValue("@ProductID", m.ProductID.ToString)
                    cmdWrite.Parameters.AddWithValue("@NoOfLicences", m.NoOfLicences)
                    If RecordInSync Then
                        cmdWrite.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmdWrite.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        cmdWrite.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        cmdWrite.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                    End If
                    Await cmdWrite.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdWrite)
                    Return cmd
                End Try
            End Using
        Next
        Return cmd
    End Function
#End Region

#Region "DeleteToSyncAsync"
    ''' <summary>
    ''' RecordInSync removes the row; otherwise it is marked deleted for the next sync.
    ''' </summary>
    Public Async Function DeleteProductLicenceToSyncAsync(ByVal RecordInSync As Boolean, ByVal ProductLicence As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblProductLicence"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Dim SQL As String = If(RecordInSync, "Delete from " & strTableName & " where [ProductLicence] = @ProductLicence",
                                             "Update " & strTableName & " Set RecordDeleted = 1 where [ProductLicence] = @ProductLicence")
        Dim cmd As New ServerReplyContext
        Using sqlcmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                sqlcmd.Parameters.AddWithValue("@ProductLicence", ProductLicence.ToString)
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

#Region "Lookups"
    Public Async Function ProductLicenceLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKProductLicenceModel))
        Dim cmd As New ServerLKModelListReplyContext(Of LKProductLicenceModel)
        Dim Validate = ValidateLocalTable(UseMasterDatabase)
        If Not Validate.Success Then
            cmd.Success = False
            cmd.ErrorContext = Validate.ErrorContext
            Return cmd
        End If

        Dim strTableName As String = "tblProductLicence"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Dim strLookupSortOrder As String = GetLookupListSortOrder()
        If strLookupSortOrder = "" Then strLookupSortOrder = "order by " & strTableName & ".CustomerID"

        Dim strSQL As String = LookupSQL(UseMasterDatabase)
        If Predicate = "" Then
            strSQL &= " where " & strTableName & ".RecordDeleted = 0 " & strLookupSortOrder
        Else
            strSQL &= " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strLookupSortOrder
        End If

        Using lulist As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
            Try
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

    Public Async Function ProductLicenceLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKProductLicenceModel))
        Dim cmd As New ServerLKModelReplyContext(Of LKProductLicenceModel)
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then
            cmd.Success = False
            cmd.ErrorContext = lkcmd.ErrorContext
            Return cmd
        End If

        Dim strTableName As String = "tblProductLicence"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Using sqlcmd As New SqliteCommand(LookupSQL(UseMasterDatabase) & " where ProductLicence = @ProductLicence and " & strTableName & ".RecordDeleted=0", LocalDatabase.LocalDatabaseConnection)
            Try
                sqlcmd.Parameters.AddWithValue("@ProductLicence", ID.ToString)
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
