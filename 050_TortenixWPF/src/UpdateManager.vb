' Compares a server manifest of components against the files installed beside the executable, and
' downloads and installs a fresh copy of the updater program when that copy is out of date.
' CheckForUpdate picks the production or staging manifest, parses it and hands it to
' CheckForNewFiles. That function sets the result for ordinary components and routes the updater
' to GetNewUpdater. GetNewUpdater recreates the Distribution and Updates folders and starts an
' asynchronous download. The download's completion handler calls ProcessDownloads, which unzips
' the executable and moves it into the application folder. The shared InstallingNewUpdater flag
' stays True during that chain, and CheckForUpdate waits until it is cleared.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Windows
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels

Public Class UpdateManager

#Region "Properties"

    ''' <summary>
    ''' Set to True by CheckForUpdate when any ordinary component is newer or missing. Nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Public Shared Property UpdateAvailable As Boolean = False
    ''' <summary>
    ''' True while the updater download and install is pending. CheckForUpdate polls this flag
    ''' before returning.
    ''' </summary>
    Private Shared Property InstallingNewUpdater As Boolean = False

#End Region

#Region "Public Methods"

    Private Const AzureStorageConnectionString As String = "DefaultEndpointsProtocol=https;AccountName=<account-name>;AccountKey=<account-key>;EndpointSuffix=core.windows.net"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Returns True when any component other than the updater has a manifest version above the
    ''' installed one, or when SQLiteRuntimes.zip is listed and the runtimes folder is absent.
    ''' Errors are logged rather than thrown, so the result is whatever had been set before the
    ''' failure.
    ''' </summary>
    Private Shared Function CheckForNewFiles(ByVal Doc As XDocument, ByVal DistributionType As DistributionTypeEnum) As Boolean

        CheckForNewFiles = False

        Try

            Dim ExistingMajorVersion As Integer = 0
            Dim ExistingMinorVersion As Integer = 0
            Dim ExistingBuild As Integer = 0
            Dim ExistingRevision As Integer = 0

            ' Create distribution directory.
            Dim DistributionDir As String = PlatformHelper.GetExecutingFolder() & "\Distribution"

            ' Ensures the Distribution folder exists and removes its files. Subfolders are left in
            ' place.
            Dim DistDirInfo As DirectoryInfo = New DirectoryInfo(DistributionDir)
            If Not DistDirInfo.Exists Then DistDirInfo.Create()

            For Each File In DistDirInfo.GetFiles
                File.Delete()
            Next

            Dim BaseFilePath As String = PlatformHelper.GetExecutingFolder()
            Dim ComponentList = From c In Doc.Descendants("Component")
                                Select c

            For Each Component In ComponentList

                ' A missing numeric element converts from a null XElement and throws, as does a
                ' non-numeric value. The outer catch then logs the error and skips the remaining
                ' components.
                Dim Name As String = Component.Element("Name")
                Dim MajorVersion As Integer = Component.Element("MajorVersion")
                Dim MinorVersion As Integer = Component.Element("MinorVersion")
                Dim Build As Integer = Component.Element("Build")
                Dim Revision As Integer = Component.Element("Revision")
                Dim Size As Integer = Component.Element("Size")
                Dim FilePath As String = Component.Element("FilePath")
                ' A missing FilePath element converts to Nothing, so it is normalised to mean the
                ' base folder.
                If FilePath Is Nothing Then FilePath = ""

                ' This component is judged only by the presence of the runtimes folder. Returning
                ' here skips the remaining components and the LastCheckedForUpdate stamp.
                If Name = "SQLiteRuntimes.zip" Then
                    Dim RunTimePath As DirectoryInfo = New DirectoryInfo(BaseFilePath & "\runtimes")
                    If Not RunTimePath.Exists Then Return True
                Else

                    Dim FilePathName As String = BaseFilePath & "\" & Name
                    ' FilePath names a subfolder of the base folder, for example FilePath x64 and
                    ' Name a.dll give base\x64\a.dll.
                    If Not FilePath = "" Then FilePathName = BaseFilePath & "\" & FilePath & "\" & Name
                    Dim FileInfo As FileInfo = New FileInfo(FilePathName)

                    If FileInfo.Exists Then

                        Dim Version As Version = Nothing
                        Try
                            ' The config file carries no version of its own, so the version of
                            ' tortenix.exe stands in for it. The name check ignores case.
                            If Name.ToLower = "tortenix.exe.config" Then
                                Version = System.Reflection.AssemblyName.GetAssemblyName(BaseFilePath & "\tortenix.exe").Version
                            Else
                                Version = System.Reflection.AssemblyName.GetAssemblyName(FileInfo.FullName).Version
                            End If
                            ExistingMajorVersion = Version.Major
                            ExistingMinorVersion = Version.Minor
                            ExistingBuild = Version.Build
                            ExistingRevision = Version.Revision
                        Catch ex As Exception
                            ' Version doesn't exist
                            ExistingMajorVersion = 0
                            ExistingMinorVersion = 0
                            ExistingBuild = 0
                            ExistingRevision = 0
                        End Try
                    Else
                        ExistingMajorVersion = 0
                        ExistingMinorVersion = 0
                        ExistingBuild = 0
                        ExistingRevision = 0
                    End If

                    If MajorVersion > ExistingMajorVersion Or
                           (MajorVersion = ExistingMajorVersion And MinorVersion > ExistingMinorVersion) Or
                           (MajorVersion = ExistingMajorVersion And MinorVersion = ExistingMinorVersion And Build > ExistingBuild) Or
                           (MajorVersion = ExistingMajorVersion And MinorVersion = ExistingMinorVersion And Build = ExistingBuild And Revision > ExistingRevision) Then

                        ' The updater does not make the result True. It is replaced in the
                        ' background instead, with the flag raised first so CheckForUpdate waits
                        ' for it.
                        If Name = "Tortenix.Updater.exe" Then
                            InstallingNewUpdater = True
                            Try
                                GetNewUpdater(DistributionType)
                            Catch
                                ' A synchronous failure clears the flag so the wait loop cannot
                                ' hang. The rethrow reaches the outer catch, which logs it and
                                ' skips the rest.
                                InstallingNewUpdater = False
                                Throw
                            End Try

                        Else
                            CheckForNewFiles = True
                        End If
                    End If
                End If

            Next

            ' Stamped only when the loop completes without an error or an early return.
            EnsembleViewModel.LastCheckedForUpdate = Now

        Catch ex As Exception
            EnsembleViewModel.LogError(ex, "Check For Updates", "")
        End Try

    End Function

    Private Shared Sub GetNewUpdater(ByVal DistributionType As DistributionTypeEnum)

        Dim AppRoot As String = ""

        Dim Parent As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' Cuts the assembly path at its last backslash, for example C:\Apps\x\Main.exe gives
        ' C:\Apps\x.
        AppRoot = Parent.Substring(0, Parent.LastIndexOf("\"))

        Dim DistributionDir As String = AppRoot & "\Distribution"

        Dim DistDirInfo As DirectoryInfo = New DirectoryInfo(DistributionDir)
        ' Both folders are deleted recursively and recreated, so the download and the extraction
        ' start from empty folders.
        If DistDirInfo.Exists Then DistDirInfo.Delete(True)
        DistDirInfo.Create()

        Dim DownloadsDir As String = AppRoot & "\Updates"

        DistDirInfo = New DirectoryInfo(DownloadsDir)
        If DistDirInfo.Exists Then DistDirInfo.Delete(True)
        DistDirInfo.Create()

        Dim Folder As String = "production"
        ' Any value other than Staging selects the production folder. The name is appended
        ' directly after the distribution path segment.
        If DistributionType = DistributionTypeEnum.[Staging] Then Folder = "staging"

        ' Download the zip file which has the updater in it.
        Dim client As WebClient = Nothing
        Try

            client = New WebClient()
            AddHandler client.DownloadFileCompleted,
            Sub(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
                ' The client is disposed first on both outcomes. A failed download clears the
                ' flag, while a successful one hands the flag over to ProcessDownloads.
                client.Dispose()
                If (e.Error IsNot Nothing) Then
                    MsgBox("Download Error for file - Tortenix.Updater.zip - " & e.Error.Message)
                    InstallingNewUpdater = False
                Else
                    ProcessDownloads()
                End If
            End Sub

            Dim Uri As Uri = New Uri($"https://updates.example/distribution{Folder}/Tortenix.Updater.zip")
            ' Returns immediately, so GetNewUpdater finishes before the file arrives, and the flag
            ' stays True until the completion handler runs.
            client.DownloadFileAsync(Uri, $"{DistributionDir}/Tortenix.Updater.zip")

        Catch ex As Exception
            ' Errors here are swallowed after clearing the flag, so CheckForNewFiles keeps
            ' checking the other components.
            client?.Dispose()
            InstallingNewUpdater = False
        End Try


    End Sub

    Private Shared Sub ProcessDownloads()

        Dim AppRoot As String = ""

        Dim Parent As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' Derives the same AppRoot as GetNewUpdater, so both methods agree on the Distribution and
        ' Updates folders.
        AppRoot = Parent.Substring(0, Parent.LastIndexOf("\"))

        Dim DistributionDir As String = AppRoot & "\Distribution"
        Dim DownloadsDir As String = AppRoot & "\Updates"

        ' Unzip the updater.
        Try
            Dim FileInfo = New FileInfo(Path.Combine(DistributionDir, "Tortenix.Updater.zip"))

            If FileInfo.Exists Then

                Dim ExeFile = New FileInfo(Path.Combine(DownloadsDir, "Tortenix.Updater.exe"))

                ' ExtractToDirectory fails when a target file already exists, so any earlier
                ' executable is removed first.
                If ExeFile.Exists Then
                    ExeFile.Delete()
                End If

                ZipFile.ExtractToDirectory(FileInfo.FullName, DownloadsDir)

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Process Downloaded Files")
            ' An extraction failure ends the install here, leaving the installed updater
            ' untouched.
            InstallingNewUpdater = False
            Return
        End Try


        Try

            With New FileInfo(AppRoot & "\Tortenix.Updater.exe")

                ' MoveTo fails if the destination exists, so the installed copy is removed before
                ' the new one is moved in.
                If .Exists Then .Delete()

            End With

            ' Copy the files to the installation directory.
            With New FileInfo(DownloadsDir & "\Tortenix.Updater.exe")

                .MoveTo(AppRoot & "\Tortenix.Updater.exe")

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Copy to installation")
        End Try

        ' Cleared whether or not the move succeeded, which releases the wait loop in
        ' CheckForUpdate.
        InstallingNewUpdater = False

    End Sub

    Public Shared Async Function CheckForUpdate() As Task(Of ServerReplyContext)

        Dim DistributionType = DistributionTypeEnum.Production

        ' Any data manager instance other than Production uses the staging manifest.
        If Not ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Production Then
            DistributionType = DistributionTypeEnum.Staging
        End If

        Dim ProductProxy = New ProductProxy
        Dim ServerReplyContext = Await ProductProxy.GetTortenixManifestAsync(DistributionType)

        ' A failed manifest request returns the converted reply without touching UpdateAvailable.
        If Not ServerReplyContext.Success Then Return ServerReplyContext.ToServerReplyContext

        ' Malformed XML throws here and is not caught, so the exception reaches the caller.
        Dim Doc = XDocument.Parse(ServerReplyContext.ReplyObject)

        If CheckForNewFiles(Doc, DistributionType) Then
            UpdateAvailable = True
        End If


        ' Polls once a second until a pending updater install has finished or failed.
        While InstallingNewUpdater
            Await Task.Delay(1000)
        End While

        ' An empty reply signals that the check ran. Whether an update exists is reported through
        ' UpdateAvailable.
        Return New ServerReplyContext

    End Function

#End Region

End Class
