Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports System.IO

Partial Public Class DatabaseManagerViewModel : Inherits BaseViewModel : Implements IHelpPopup

    'Determine if Ensemble Connection is to an Online BusinessName or a LocalFileName.
    'BusnessName is a connect to a SQL Server Joatab, FileName is a connect to a *.sync LiteDb datase at Local Machine.
    Public Async Function InitialiseDatabaseManagerViewModel() As Task(Of ServerReplyContext)
        Dim mServerReplyContext As New ServerReplyContext

        ' Both lists are replaced on every call, so calling this again doesn't duplicate entries.
        ' The current selection is not cleared.
        Me.DatabaseConnections = New List(Of DataConnection)
        Me.FavoriteDatabaseConnections = New List(Of DataConnection)

        'Populate the List of Databases stored to either LocalDatabases or Default Ensemble UserProfile Directory
        Try
            'get the data directory
            Dim mLocalSyncFileDirectory As String = Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
            Dim mApplicationDataFolderDI As New DirectoryInfo(mLocalSyncFileDirectory)
            'does the directory exist
            If mApplicationDataFolderDI.Exists Then
                Dim mLocalSyncDI() As FileInfo = mApplicationDataFolderDI.GetFiles("*.sync", SearchOption.TopDirectoryOnly)
                For mDatabaseIndex As Integer = 0 To mLocalSyncDI.Length - 1
                    Dim mLocalSyncFI As FileInfo = mLocalSyncDI(mDatabaseIndex)
                    ' The customer number is the six characters after "TortenixLocal_", from
                    ' index 14 of the file name. A shorter name or non-digits there throws, and the
                    ' outer Catch then reports it and stops scanning the remaining files.
                    Dim mCustomerNo As Integer = CInt(mLocalSyncFI.Name.Substring(14, 6))
                    mServerReplyContext = Tortenix.DataProxy.LocalDatabase.GetBusinessNameFromLocalDatabase(mCustomerNo, mLocalSyncFileDirectory)
                    If Not (mServerReplyContext.Success) Then
                        DisplayErrorMessage($"Can't open Local Databases {mLocalSyncFI.Name}", mServerReplyContext.ErrorContext, Nothing)
                        Try
                            ' A local file that can't be read is removed so it isn't offered
                            ' again. A failed delete is ignored so the remaining files are still
                            ' read.
                            mLocalSyncFI.Delete()
                        Catch ex As Exception
                        End Try
                    Else
                        ' Each local database gets separate DataConnection objects in both lists.
                        ' The favorites list is only used to find customer numbers already present
                        ' locally.
                        Me.FavoriteDatabaseConnections.Add(New DataConnection() With {.CustomerNo = mCustomerNo, .ConnectionName = String.Concat(mServerReplyContext.ResultInformation, " (", mCustomerNo.ToString, ")")})
                        Me.DatabaseConnections.Add(New DataConnection() With {.CustomerNo = mCustomerNo, .ConnectionName = String.Concat(mServerReplyContext.ResultInformation, " (", mCustomerNo.ToString, ")")})
                    End If
                Next
            End If
        Catch ex As Exception
            DisplayErrorMessage("Reading List of Local Databases", ex)
        End Try

        ' The first local database is selected before signing in, so a selection exists even when
        ' offline or when sign-in fails.
        If Me.SelectedDataConnection Is Nothing Then
            If Me.DatabaseConnections.Count > 0 Then
                Me.SelectedDataConnection = Me.DatabaseConnections(0)
            End If
        End If

        'We shouldn't hit the Server when using InternalDevelopment configuration
        If BaseProxy.LiveConnection Then
            'Sign In to Zendevio
            mServerReplyContext = Await Me.SignIn()
            If mServerReplyContext.Success Then
                'Populate the List of Databases stored either a Customer objects at ZendevioContact WebService
                If Bootstrapper.inSupportMode Then
                    Dim mLocalSyncFileDirectory As String = Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                    Dim mApplicationDataFolderDI As New DirectoryInfo(mLocalSyncFileDirectory)

                    Dim mCustomerProxy As New CustomerProxy
                    Dim mContactProxy As New ContactProxy
                    Dim mUserProxy As New UserProxy

                    'get the list of Customers from the Server
                    Dim mServerCustomerReplyContext As ServerModelListReplyContext(Of CustomerModel) = Await mCustomerProxy.GetCustomerListAsync(False, 0, 1000, True)
                    If Not mServerCustomerReplyContext.Success Then
                        DisplayErrorMessage("Can't get Customers ", mServerCustomerReplyContext.ErrorContext, Nothing)
                        ' Returning here keeps the connections added so far but skips the default
                        ' selection at the end.
                        Return mServerCustomerReplyContext.ToServerReplyContext
                    End If

                    'update the details form each Customer and each contact.
                    For Each mCustomerModel As CustomerModel In mServerCustomerReplyContext.ModelList
                        ' Customers already found as local sync files are skipped, so a database
                        ' is never listed twice.
                        If Not Me.FavoriteDatabaseConnections.Exists(Function(mDataConnection As DataConnection) mDataConnection.CustomerNo.Equals(mCustomerModel.CustomerNo)) Then
                            'determine if Customer has active Joatab SQL Server.
                            If Not mCustomerModel.Archive AndAlso mCustomerModel.DatabaseMinorVersion > 10 Then
                                'get the Contact Details from the Server
                                Dim mServerContactReplyContext As ServerModelReplyContext(Of ContactModel) = Await mContactProxy.GetContactAsync(mCustomerModel.CustomerID, True)
                                If Not (mServerContactReplyContext.Success) Then
                                    DisplayErrorMessage($"Can't get Customer ", mServerContactReplyContext.ErrorContext, Nothing)
                                    Return mServerContactReplyContext.ToServerReplyContext
                                End If

                                ' The display name is the contact name plus the customer number,
                                ' e.g. "Main Office (204)".
                                Me.DatabaseConnections.Add(New DataConnection() With {.CustomerNo = mCustomerModel.CustomerNo, .ConnectionName = String.Concat(mServerContactReplyContext.Model.ContactName, " (", mCustomerModel.CustomerNo.ToString, ")")})
                            End If
                        End If
                    Next
                Else
                    Dim mCustomerAssociationProxy As New CustomerAssociationProxy
                    Dim mCustomerProxy As New CustomerProxy
                    Dim mUserProxy As New UserProxy

                    'get the list of Associations from the Server
                    Dim mServerCustomerAssociationReplyContext As ServerModelListReplyContext(Of CustomerAssociationModel) = Await mCustomerAssociationProxy.GetCustomerAssociationByZendevioIDAsync(EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.ZendevioID, True)
                    If Not mServerCustomerAssociationReplyContext.Success Then
                        DisplayErrorMessage("Can't get Associations ", mServerCustomerAssociationReplyContext.ErrorContext, Nothing)
                        Return mServerCustomerAssociationReplyContext.ToServerReplyContext
                    End If

                    'update the details form each Customer and each contact.
                    For Each mCustomerAssociationModel As CustomerAssociationModel In mServerCustomerAssociationReplyContext.ModelList
                        Dim mServerCustomerModelReplyContext As ServerModelReplyContext(Of CustomerModel) = Await mCustomerProxy.GetCustomerAsync(mCustomerAssociationModel.CustomerID, 0, True, True)
                        ' A customer that can't be fetched is skipped quietly. This differs from a
                        ' failed contact lookup in support mode, which ends the whole method.
                        If mServerCustomerModelReplyContext.Success Then
                            Dim mCustomerModel As CustomerModel = mServerCustomerModelReplyContext.Model
                            If Not Me.FavoriteDatabaseConnections.Exists(Function(mDataConnection As DataConnection) mDataConnection.CustomerNo.Equals(mCustomerModel.CustomerNo)) Then
                                'determine if Customer has active Joatab SQL Server.
                                If Not mCustomerModel.Archive AndAlso mCustomerModel.DatabaseMinorVersion > 10 Then
                                    ' The shared customer API key is set before each user lookup.
                                    ' After the loop it keeps the key of the last customer that
                                    ' reached this point.
                                    ProxyHelper.CustomerAPIKey = mCustomerModel.APIKey0.ToString.ToUpper
                                    'The Client is a Current User on this Customer Database and they have not been archived                                
                                    Dim mServerUserReplyContext As ServerModelListReplyContext(Of UserModel) = Await mUserProxy.GetUserByZendevioContactIDAsync(EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.ZendevioID, 0, False)
                                    If (mServerUserReplyContext.Success) Then
                                        ' Only the first user record returned is checked, and the
                                        ' database is listed only if that user isn't archived.
                                        If mServerUserReplyContext.ModelList.Count > 0 Then
                                            Dim mUserModel As UserModel = mServerUserReplyContext.ModelList(0)
                                            If Not (CBool(mUserModel.Archive)) Then
                                                Me.DatabaseConnections.Add(New DataConnection() With {.CustomerNo = mCustomerModel.CustomerNo, .ConnectionName = String.Concat(mCustomerModel.ContactModel.ContactName, " (", mCustomerModel.CustomerNo.ToString, ")")})
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' This only takes effect when nothing was selected from local files. The first
                ' online connection then becomes the default.
                If Me.SelectedDataConnection Is Nothing Then
                    If Me.DatabaseConnections.Count > 0 Then
                        Me.SelectedDataConnection = Me.DatabaseConnections(0)
                    End If
                End If
            End If
        End If

        ' When online, this is the sign-in reply. Otherwise it is the result of the last local
        ' database read, or a new ServerReplyContext if there were no sync files.
        Return mServerReplyContext
    End Function

End Class
