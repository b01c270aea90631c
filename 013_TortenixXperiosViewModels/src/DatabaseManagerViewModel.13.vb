' Declares the display modes used by DatabaseManagerViewModel, a shared helper that saves a user
' account through UserAccountProxy, and SyncBean, a plain holder for synchronisation data. The
' save helper awaits the proxy update, passes any failure to DisplayErrorMessage, and hands the
' same reply back to the caller.
Imports System.Text.Json
Imports Microsoft.CodeAnalysis.Operations
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DatabaseCacheModel
Imports Tortenix.Xperios.Models.DatabaseModels.SqliteDatabaseModels
Imports Tortenix.Xperios.Models.VelneNorWebServiceResponseModels
Imports Tortenix.Xperios.Models.WebService.ClassModels
Imports System.Data.Common
Imports Tortenix.Xperios.DataProxy
Imports System.Net.WebSockets
Imports Tortenix.Xperios.Models.DatabaseModels.SqlDatabaseModels
Imports Azure.Storage.Blobs.Models
Imports Tortenix.Xperios.Client.EmailService
Imports Azure
Imports Tortenix.Xperios.Core.Serialization
Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

    ''' <summary>
    ''' NotSet is declared last, so its underlying value is 14, while a default enum value of 0 is
    ''' SelectDatabase.
    ''' </summary>
    Public Enum DisplayModeEnum
        SelectDatabase
        NoRegisterDatabase
        RegisterOptionDatabase
        RegisterContact
        RegisterParameters
        RegisterSchools
        RegisterImport
        RegisterFinish
        RegisterTeachers
        RegisterServiceType
        RegisterLanguage
        Tortenix_Single_Database
        Tortenix_Multi_Database
        Sync
        NotSet
    End Enum

    ''' <summary>
    ''' The reply is returned on failure too, so callers still have to check Success themselves.
    ''' </summary>
    Public Shared Async Function SaveUserAccountAsync(UserAccountModel As UserAccountModel) As Task(Of ServerReplyContext)
        ' Using disposes the proxy when the function exits, including after the Return inside the
        ' block.
        Using mProxy As New UserAccountProxy
            Dim mErr = Await mProxy.UpdateUserAccountModelAsync(UserAccountModel)
            If mErr.Success = False Then
                DisplayErrorMessage("Save User Account", mErr.ErrorContext, True, Nothing)
            End If
            Return mErr
        End Using
    End Function
End Class

''' <summary>
''' Only stores values: nothing here checks that Take, Offset, RecordCnt and TotalRecords agree with
''' each other or with ModelList.
''' </summary>
Public Class SyncBean
    Public Property SyncTable As CacheListItem
    Public Property ModelList As IReadOnlyList(Of BaseModel)
    Public Property Take As Integer
    Public Property Offset As Integer
    Public Property TotalRecords As Integer
    Public Property RecordCnt As Integer
End Class
