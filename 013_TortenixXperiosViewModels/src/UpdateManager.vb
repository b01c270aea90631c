Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Text.RegularExpressions

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

Public Class UpdateManager

    Private Shared _UpdateAvailable As Boolean = False
    Public Shared Property UpdateAvailable As Boolean
        Get
            Return _UpdateAvailable
        End Get
        Set(value As Boolean)
            _UpdateAvailable = value
        End Set
    End Property

    Private Shared _InstallingNewUpdater As Boolean = False
    Private Shared Property InstallingNewUpdater As Boolean
        Get
            Return _InstallingNewUpdater
        End Get
        Set(value As Boolean)
            _InstallingNewUpdater = value
        End Set
    End Property

    Private Shared Sub ProcessDownloads()

        Dim ExecutablePath = Assembly.GetExecutingAssembly().Location
        Dim ExecutableFolderPath = ExecutablePath.Substring(0, ExecutablePath.LastIndexOf("\"))
        If ExecutableFolderPath.Contains("\bin") Then
            ' Dont copy in the bin files taken from the the app assembly itself
            ExecutableFolderPath = "C:\Program Files (x86)\Tortenix\XperiosTest"
        End If

        Dim DistroPath = ExecutableFolderPath & "\Distribution"
        Dim UpdaterPath = ExecutableFolderPath & "\Updates"

        Try
            ' Unzip the updated archive into distributions folder
            Dim UpdaterZip As New FileInfo(Path.Combine(DistroPath, "Tortenix.Xperios.UpdaterX64.zip"))
            If UpdaterZip.Exists Then
                ' The archive replaces whatever an earlier unzip left in the updater folder.
                If Directory.Exists(UpdaterPath) Then Directory.Delete(UpdaterPath, True)
                ZipFile.ExtractToDirectory(UpdaterZip.FullName, UpdaterPath)
            End If

        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Process Updater Files - UnZip ", ex.Message, True)
            InstallingNewUpdater = False
            Exit Sub
        End Try

        ' Copy all of the files in the distro folder into the parent ..path
        Try

            For Each UpdaterFilePath In Directory.GetFiles(UpdaterPath)
                Dim UpdaterFilename = Path.GetFileName(UpdaterFilePath)
                Dim InstallationFilePath = Path.Combine(ExecutableFolderPath, UpdaterFilename)
                File.Copy(UpdaterFilePath, InstallationFilePath, True)
                File.Delete(UpdaterFilePath)
            Next

        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Copy to installation", ex.Message, True)

        End Try

        InstallingNewUpdater = False

    End Sub

    Public Shared Async Function CheckForUpdateAsync() As Task(Of ServerReplyContext)

        Dim DistributionType As DistributionTypeEnum

        DistributionType = 0
        If ProxyHelper.DataMgrInstance <> DataMgrInstanceEnum.OfflineLocalDataBase Then DistributionType = DistributionTypeEnum.StagingDistribution

        ' Get Manifest from server
        Dim AzureBlobManagerProxy As New AzureBlobManagerProxy
        AzureBlobManagerProxy.UseMasterDatabase = True
        Dim Response = Await AzureBlobManagerProxy.GetTortenixManifestAsync(DistributionType)
        With Response
            If Not Response.Success Then Return Response.ToServerReplyContext
            If Response.ReplyObject Is Nothing Then
                ' No differences -w don't need to update so exit
                UpdateAvailable = False
            Else
                ' There are differences - compile updater and the list of changed files and download
                Bootstrapper.LogFileWriter.WriteLine(Now.ToString & " - Check For Updated Files")
                If Await CheckForNewFilesAsync(XDocument.Parse(Response.ReplyObject),
                                               DistributionType) Then
                    UpdateAvailable = True
                End If
            End If
        End With

        While InstallingNewUpdater
            ' Hold until the processes are all completed before shutdown
            Await Task.Delay(1000)
        End While

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Method to Download any new files that have been found and return a flag if the updater app needs to be changed
    ''' </summary>
    Private Shared Async Function CheckForNewFilesAsync(ByVal Doc As XDocument,
                                                        ByVal DistributionType As DistributionTypeEnum) As Task(Of Boolean)

        Dim UpdateUpdater As Boolean = False

        Try

            Dim DistroPath = Bootstrapper.PlatformHelper.GetExecutingFolder()
            If DistroPath = "D:\Users\Developer\Source\Repos\Tortenix.Xperios.Components\Tortenix.Xperios\bin\x64\Debug\net8.0-windows10.0.19041.0" Then DistroPath = "C:\Program Files (x86)\Tortenix\XperiosTest"

            For Each Component In (From c In Doc.Descendants("Component")
                                   Select c)

                Dim FileName As String = Component.Element("Name")
                Dim MajorVersion As Integer = Component.Element("MajorVersion")
                Dim MinorVersion As Integer = Component.Element("MinorVersion")
                Dim Build As Integer = Component.Element("Build")
                Dim Revision As Integer = Component.Element("Revision")
                Dim Size As Integer = Component.Element("Size")
                Dim FolderPath As String = If(Component.Element("FilePath"), "")

                ' Check for the file existing in local - if not available, download it
                If FileName.ToLower.IndexOf("tortenix",
                                            StringComparison.CurrentCultureIgnoreCase) >= 0 AndAlso FileName.ToLower.IndexOf(".dll",
                                                                                                                        StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    Dim DestinationFilePath = DistroPath & "\" & FileName
                    If FolderPath <> "" Then
                        DestinationFilePath = DistroPath & "\" & FolderPath & "\" & FileName
                    End If

                    Dim FileInfo As New FileInfo(DestinationFilePath)
                    Dim CurrentVersionMajor, CurrentVersionMinor, CurrentVersionBuild, CurrentVersionRevision As Integer
                    If FileInfo.Exists Then

                        CurrentVersionMajor = 0
                        CurrentVersionMinor = 0
                        CurrentVersionBuild = 0
                        CurrentVersionRevision = 0

                        Try
                            Dim FileVersion = FileVersionInfo.GetVersionInfo(FileInfo.FullName)
                            CurrentVersionMajor = FileVersion.FileMajorPart
                            CurrentVersionMinor = FileVersion.FileMinorPart
                            CurrentVersionBuild = FileVersion.FileBuildPart

                            ' Check the private part of the version string for the revision part
                            CurrentVersionRevision = FileVersion.FilePrivatePart
                            Dim Match = Regex.Match(FileVersion.ProductVersion,
                                                    "\.(\d+)\+")
                            If Match.Success Then
                                CurrentVersionRevision = Integer.Parse(Match.Groups(1).Value)
                            End If

                        Catch ex As Exception
                            ' There was a problem reading the version info for the distro file,
                            '   so compare against the parts read so far
                        End Try

                    Else
                        ' Set the current version to -1 to ensure downloading
                        CurrentVersionMajor = -1
                        CurrentVersionMinor = -1
                        CurrentVersionBuild = -1
                        CurrentVersionRevision = -1

                    End If

                    If MajorVersion > CurrentVersionMajor Or
                       (MajorVersion = CurrentVersionMajor And
                        MinorVersion > CurrentVersionMinor) Or
                       (MajorVersion = CurrentVersionMajor And
                        MinorVersion = CurrentVersionMinor And
                        Build > CurrentVersionBuild) Or
                       (MajorVersion = CurrentVersionMajor And
                        MinorVersion = CurrentVersionMinor And
                        Build = CurrentVersionBuild And
                        Revision > CurrentVersionRevision) Then

                        UpdateUpdater = True

                        ' Distro files are available, so continue to process installation
                        Await GetNewUpdaterAsync(DistributionType)

                        Exit For

                    Else
                        'Component is available in the Distribution folder and, therefore, can be ignored
                    End If
                End If

            Next

            Bootstrapper.LogFileWriter.WriteLine(Now.ToString & " - Check Completed")
            XperiosViewModel.LastCheckedForUpdate = Date.Now

        Catch ex As Exception
            ' There was a problem checking for new files - most likely file of data in the Manifest, so quits the checking
            XperiosViewModel.LogError(ex, "Check For Updates", "")

        End Try

        Return UpdateUpdater

    End Function

    Private Shared Async Function GetNewUpdaterAsync(ByVal DistributionType As DistributionTypeEnum) As Task

        InstallingNewUpdater = True

        Dim ExecutablePath = Assembly.GetExecutingAssembly().Location
        Dim ExecutableFolderPath = ExecutablePath.Substring(0, ExecutablePath.LastIndexOf("\"))
        Dim DistroPath = ExecutableFolderPath & "\Distribution"

        ' Clear out the existing distribution folder and create a new one ready for the download
        Try
            Dim Folder As New DirectoryInfo(DistroPath)
            If Folder.Exists Then
                Folder.Delete(True)
            End If
            Folder.Create()
        Catch ex As Exception
            ' Ignore errors
        End Try
        Try
            Dim UpdaterPath = ExecutableFolderPath & "\Updates"
            Dim Folder As New DirectoryInfo(UpdaterPath)
            If Folder.Exists Then
                Folder.Delete(True)
            End If
            Folder.Create()
        Catch ex As Exception
            ' Ignore errors

        End Try

        Dim BlobDevPath As String = "production"
        If DistributionType = DistributionTypeEnum.StagingDistribution Then BlobDevPath = "staging"
        Dim UpdaterBlobPatch = $"https://updates.example/distribution{BlobDevPath}x64/Tortenix.Xperios.UpdaterX64.zip"

        Try

            Await TortenixHTTPClient.DownloadFileAsync(UpdaterBlobPatch,
                                                      $"{DistroPath}/Tortenix.Xperios.UpdaterX64.zip")

            ' Once downloaded - process the new updater files so that the updater is ready to upgrade when shutdown is triggered
            ProcessDownloads()

        Catch ex As Exception

            ' Unable to find/download one of the files
            Dim ErrorMessage As String = ex.Message
            If ex.InnerException IsNot Nothing Then
                ErrorMessage &= vbNewLine & ex.InnerException.Message
            End If

            ErrorMessage &= vbNewLine & vbNewLine & "Settings"
            If _
                Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "" Then
                ErrorMessage &= vbNewLine & "Proxy : Empty"
            Else
                ErrorMessage &= vbNewLine & "Proxy : " & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort
            End If
            BaseViewModel.DisplayErrorMessage("Update Manager", $"Download Error for file - {UpdaterBlobPatch} - " & vbNewLine & ErrorMessage, True)
            InstallingNewUpdater = False
            Exit Function
        End Try

    End Function

End Class
