' Reads and writes the list of database connections kept in an XML config file beside the running
' assembly, and holds a few shared module-level values. GetDatabaseConnections loads the file into
' a dsConfigFile dataset and fills null columns with empty strings. It moves plain passwords into
' encrypted columns, builds one Connection per row, and writes the file back if anything changed.
' SaveDatabaseConnections rebuilds the file from scratch, so a save followed by a load round-trips
' through the same column layout.
Imports System.Reflection
Imports System.IO
Imports Tortenix.CoreV4

Module mdlShare
    Public SupportTicketForms As New List(Of Windows.Forms.Form)

    Friend TortenixUpdateInstance As TortenixUpdate
    Friend frmSupportTicketMgr As frmSupportTicketMgr
    Friend DebugUserName As String
    Friend LicenceValidated As Boolean = False
    Friend LastActivityDateStamp As DateTime
    Friend IsNewSoftwareAvailable As Boolean

    Friend Function GetDatabaseConnections() As List(Of Tortenix.Connector.Connection)
        Dim ConnectionList As New List(Of Tortenix.Connector.Connection)
        Dim OriginalAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The config file is looked up in the folder of the executing assembly, not the current
        ' working directory.
        Dim ApplicationPath As String = Path.GetDirectoryName(OriginalAssembly.Location)

        Dim tortenixcustomerno As New ArrayList
        Dim TortenixConfigFileName As String

        ' Release levels T and D both read the test config; any other level reads the normal
        ' config.
        If Connector.ConnectorSharedData.ReleaseLevel = "T" Or Connector.ConnectorSharedData.ReleaseLevel = "D" Then
            TortenixConfigFileName = ApplicationPath & "\Tortenix.Test.config"
        Else
            TortenixConfigFileName = ApplicationPath & "\Tortenix.config"
        End If

        Dim Config As New dsConfigFile

        Try
            ' Any read failure, such as a missing or malformed file, leaves the dataset empty, so
            ' the method returns an empty list.
            Config.ReadXml(TortenixConfigFileName, System.Data.XmlReadMode.InferSchema)
        Catch e As Exception
            'oh well probably the file has not been created yet

        End Try

        If Config.Database.Rows.Count = 0 Then
        Else

            For Each R As dsConfigFile.DatabaseRow In Config.Database.Rows
                ' Nulls become empty strings so that later string reads and comparisons on these
                ' columns do not fail on DBNull.
                If R.IsServerNameNull Then
                    R.ServerName = ""
                End If
                If R.IsDatabaseNameNull Then
                    R.DatabaseName = ""
                End If
                If R.IsLoginIDNull Then
                    R.LoginID = ""
                End If
                If R.IsEncryptedPasswordNull Then
                    R.EncryptedPassword = ""
                End If
                If R.IsManagerServerNull Then
                    R.ManagerServer = ""
                End If

                ' A plain password found in the file is replaced by its SimpleCrypt form and
                ' blanked, so the rewrite at the end stores only the encrypted value.
                If Not R.IsPasswordNull AndAlso R.Password <> "" Then
                    R.EncryptedPassword = Connector.ConnectorSharedData.SimpleCrypt(R("Password"))
                    R.Password = ""
                End If


                If Not R.IsTortenixPasswordNull AndAlso Not R.TortenixPassword = "" Then
                    R.TortenixEncryptedPassword = Connector.ConnectorSharedData.SimpleCrypt(R.TortenixPassword)
                    R.TortenixPassword = ""
                End If

                'force users to reenter TortenixCustomerNo

                If Not R.IsDescriptionNull AndAlso Not R.IsTortenixCustomerNoNull AndAlso Not R.IsTortenixEncryptedPasswordNull Then
                    'do not clear the tortenix password, if the information is correct then keep the record.
                    ' clear .config and have them re enter the password again.
                Else
                    ' One incomplete row deletes the whole file and returns an empty list,
                    ' discarding rows already built and skipping the final write.
                    IO.File.Delete(TortenixConfigFileName)
                    Return New List(Of Connector.Connection)

                End If

                ' A cloud row must carry a connection ID; otherwise the file is deleted the same
                ' way.
                If R.IsIsCloudDatabaseNull = False AndAlso R.IsCloudDatabase.ToLower = "yes" Then
                    If Not R.IsTortenixConnectionIDNull Then

                        'we have found it.
                    Else
                        IO.File.Delete(TortenixConfigFileName)
                        Return New List(Of Connector.Connection)

                    End If
                End If

                Dim RCD As Connector.Connection
                ' A null flag or "no" means a SQL Server row; any other value, including "yes",
                ' takes the cloud constructor below.
                If R.IsIsCloudDatabaseNull = True OrElse R.IsCloudDatabase.ToLower = "no" Then
                    If R.IsDescriptionNull = True OrElse R.Description = "" Then
                        ' For example, DatabaseName "Sales" on ServerName "SRV1" gives "Sales on
                        ' SQL Server SRV1".
                        R.Description = String.Format("{0} on SQL Server {1}", R.DatabaseName, R.ServerName)
                    End If
                    ' The stored encrypted passwords are passed through SimpleCrypt again before
                    ' reaching the constructor.
                    RCD = New Connector.Connection(R("Description"), CInt(R.TortenixCustomerNo), Connector.ConnectorSharedData.SimpleCrypt(R.TortenixEncryptedPassword), R.ServerName, R.DatabaseName, False, R.LoginID, Connector.ConnectorSharedData.SimpleCrypt(R.EncryptedPassword))
                Else
                    RCD = New Connector.Connection(R("Description"), CInt(R.TortenixCustomerNo), Connector.ConnectorSharedData.SimpleCrypt(R.TortenixEncryptedPassword), R.TortenixConnectionID, R.ServerName)
                End If

                ConnectionList.Add(RCD)
            Next
            ' The file is rewritten only when the loop altered a row, for example by filling nulls
            ' or encrypting a plain password.
            If Config.HasChanges Then
                Config.WriteXml(TortenixConfigFileName)
            End If
        End If

        Return ConnectionList
    End Function


    Friend Sub SaveDatabaseConnections(ByVal Connections As List(Of Connector.Connection))
        Dim OriginalAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ApplicationPath As String = Path.GetDirectoryName(OriginalAssembly.Location)

        Dim tortenixcustomerno As New ArrayList
        Dim TortenixConfigFileName As String
        ' Only release level T selects the test config here.
        If Connector.ConnectorSharedData.ReleaseLevel = "T" Then
            TortenixConfigFileName = ApplicationPath & "\Tortenix.Test.config"
        Else
            TortenixConfigFileName = ApplicationPath & "\Tortenix.config"
        End If

        ' A fresh dataset is used, so the file ends up holding exactly the given connections and
        ' nothing earlier.
        Dim Config As New dsConfigFile

        For Each c As Connector.Connection In Connections
            Dim R As dsConfigFile.DatabaseRow = Config.Database.NewDatabaseRow
            R.Description = c.ConnectionName
            R.TortenixCustomerNo = c.TortenixCustomerNo
            R.TortenixEncryptedPassword = c.TortenixEncryptedPassword
            ' Cloud connections store only their connection ID. Every other type stores the
            ' server, database, login and encrypted SQL password.
            Select Case c.ConnectionType
            Case Connector.Connection.ConnectionTypeEnum.DatabaseInfoOnLinux
                R.IsCloudDatabase = "Yes"
                R.TortenixConnectionID = c.ConnectionID
            Case Else
                R.IsCloudDatabase = "No"
                R.ServerName = c.SQLServerName
                R.DatabaseName = c.SQLDatabaseName
                R.EncryptedPassword = c.SQLEncryptedPassword
                R.LoginID = c.SQLLogin
            End Select
            Config.Database.Rows.Add(R)

        Next


        ' The file is overwritten even when the list is empty, leaving a config with no rows.
        Config.WriteXml(TortenixConfigFileName)

    End Sub

End Module
