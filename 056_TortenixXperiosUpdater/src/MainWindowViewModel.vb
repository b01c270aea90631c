' Drives a self-update of the application folder: it reads proxy settings, downloads an XML
' manifest, compares each listed component's version with the file on disk, and queues a zip
' download for each one that is older or missing. Each download's completion handler decrements a
' shared counter, and the handler that brings it to zero calls ProcessDownloads. That method
' extracts the zips, archives and prunes the current files, moves the new ones into place and
' cleans up. Bindable properties report the current file, counts and byte totals to the view
' through PropertyChanged, while a looping Progress value keeps moving until ProcessCompleted is
' set. The ending paths shown raise UpdateComplete and close the shared log writer.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Threading
Imports System.Windows

Public Class MainWindowViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Number of zip downloads started but not yet finished. DownloadDistribution increments it
    ''' after starting each one, and every completion handler decrements it on success or error. The
    ''' handler that sees zero starts ProcessDownloads, so with three downloads only the last of the
    ''' three completions runs it.
    ''' </summary>
    Private DownloadsInProgressFileCnt As Int32 = 0
    ''' <summary>
    ''' One entry per component that needs a download, keyed by a fresh Guid so the progress and
    ''' completion lambdas in DownloadDistribution can find their own entry. CheckForNewFiles fills
    ''' it before any download starts; BytesProcessed and ProcessDownloads read it afterwards.
    ''' </summary>
    Private UpdatedFileList As New Dictionary(Of Guid, UpdatedFile)
    ''' <summary>
    ''' The Distribution folder under the executing folder. It holds the manifest and the downloaded
    ''' zips, is rebuilt at the start of CheckForNewFiles and is deleted at the end of
    ''' ProcessDownloads.
    ''' </summary>
    Private BaseDistributionLocation As String
    ''' <summary>
    ''' The Updates folder under the executing folder, where ProcessDownloads extracts the zips
    ''' before copying their contents over the installation.
    ''' </summary>
    Private UpdateLocation As String
    ''' <summary>
    ''' Parsed manifest. CheckForNewFiles sets it before any download starts, and ProcessDownloads
    ''' reads its Component names to decide which installed files to keep.
    ''' </summary>
    Private Doc As System.Xml.Linq.XDocument = Nothing
    ''' <summary>
    ''' True while the manifest download runs. The completion handler clears it, and
    ''' CheckForNewFiles polls it once a second.
    ''' </summary>
    Private DownloadingManifest As Boolean = False
    ''' <summary>
    ''' Error reported by the manifest download, or Nothing when the download succeeded.
    ''' </summary>
    Private DownloadException As Exception = Nothing
    ''' <summary>
    ''' Shared by every step of one update run. CheckForNewFiles sets it to either a real log file
    ''' or StreamWriter.Null, so later writes need no null check; whichever path ends the run closes
    ''' it.
    ''' </summary>
    Private LogFileWriter As StreamWriter
    ''' <summary>
    ''' Read by LoadConfig. The value bypass means no proxy at all, an empty value keeps the
    ''' WebClient default proxy, and anything else is combined with ProxyPort into an http proxy
    ''' address.
    ''' </summary>
    Private ProxyHost As String
    ''' <summary>
    ''' Stays 0 when the config gives no port or a value that does not parse.
    ''' </summary>
    Private ProxyPort As Int32
    Public RunningInDebug As Boolean = False

    ''' <summary>
    ''' Raised on each ending of the run, successful or not; check ProcessCompleted to tell which.
    ''' </summary>
    Public Event UpdateComplete(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Set only when the run finishes normally, either with nothing to download or at the end of
    ''' ProcessDownloads. IncrementProgress keeps looping until it becomes True.
    ''' </summary>
    Public Property ProcessCompleted As Boolean = False

    Private m_CurrentFile As String
    Public Property CurrentFile As String
        Get
            Return m_CurrentFile
        End Get
        Set(value As String)
            ' ChangePropertyValue is called without a name, so this setter raises the event
            ' itself, and the event fires once per real change.
            If ChangePropertyValue(m_CurrentFile, value) Then
                RaisePropertyChanged("CurrentFile")
            End If
        End Set
    End Property

    Private m_DistributionType As DistributionTypeEnum
    Public Property DistributionType As DistributionTypeEnum
        Get
            Return m_DistributionType
        End Get
        Set(value As DistributionTypeEnum)
            If ChangePropertyValue(m_DistributionType, value) Then
                RaisePropertyChanged("DistributionType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text for the waiting screen. Production gets the plain message, and any other distribution
    ''' type gets the staging wording.
    ''' </summary>
    Public ReadOnly Property DistributionTypeDsc
        Get
            If DistributionType = DistributionTypeEnum.Production Then
                Return "Please wait while the configuration is updated"
            End If
            Return ("Please wait while the configuration is updated from Staging")
        End Get
    End Property

    Private m_Progress As Integer
    ''' <summary>
    ''' Not a real percentage of work: IncrementProgress cycles it from 1 to 100 and round again
    ''' while the run is in progress.
    ''' </summary>
    Public Property Progress As Integer
        Get
            Return m_Progress
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_Progress, value) Then
                RaisePropertyChanged("Progress")
            End If
        End Set
    End Property

    Private m_BytesToProcess As Integer = 0
    ''' <summary>
    ''' Sum of the manifest Size values of every component queued for download, added up in
    ''' CheckForNewFiles.
    ''' </summary>
    Public Property BytesToProcess As Integer
        Get
            Return m_BytesToProcess
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_BytesToProcess, value) Then
                RaisePropertyChanged("BytesToProcess")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Computed on each read by summing the per-file counts, so it has no backing field.
    ''' PropertyChanged for it must be raised by hand, as the download completion handler and
    ''' CheckForNewFiles do. Example: files of 1000 and 3000 bytes at 50% and 100% give 500 + 3000 =
    ''' 3500.
    ''' </summary>
    Public ReadOnly Property BytesProcessed As Integer
        Get
            Dim LocBytesProcessed As Integer = 0
            For Each cf In UpdatedFileList
                LocBytesProcessed += cf.Value.BytesProcessed
            Next
            Return LocBytesProcessed
        End Get
    End Property

    Private m_NoOfFiles As Integer = 0
    ''' <summary>
    ''' Count of every Component in the manifest, including the entry that is read only for its
    ''' version and never downloaded.
    ''' </summary>
    Public Property NoOfFiles As Integer
        Get
            Return m_NoOfFiles
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_NoOfFiles, value) Then
                RaisePropertyChanged("NoOfFiles")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the version of the assembly running this code on each call and prefixes it with a
    ''' label.
    ''' </summary>
    Public ReadOnly Property VersionNo As String
        Get
            Return "Version : " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        End Get
    End Property

    Private m_CurrentFileNo As Integer = 0
    ''' <summary>
    ''' Advanced once for each component that is already up to date and once for each download that
    ''' completes without error.
    ''' </summary>
    Public Property CurrentFileNo As Integer
        Get
            Return m_CurrentFileNo
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_CurrentFileNo, value) Then
                RaisePropertyChanged("CurrentFileNo")
            End If
        End Set
    End Property

    Public Property InTestMode As Boolean = False
    Public Property InShowIDsMode As Boolean = False

    Public Property RunBackgroundThreads As Boolean = True

    Public Property InSupportMode As Boolean = False

    ''' <summary>
    ''' Reads proxy settings from a file named after ProductName in the folder that
    ''' GetExecutingFolder returns. Nothing happens if the file is absent. The file is scanned line
    ''' by line for two keys rather than parsed as JSON.
    ''' </summary>
    Public Overridable Sub LoadConfig(ProductName As String)
        Dim Folder As String
        Folder = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim ConfigFilePath As String
        ConfigFilePath = GetExecutingFolder() & String.Format("\Tortenix.{0}.Json", ProductName)
        Dim ConfigFileInfo As System.IO.FileInfo
        ConfigFileInfo = New System.IO.FileInfo(ConfigFilePath)
        If ConfigFileInfo.Exists Then
            Dim TextAll As String
            Dim Lines As String()
            TextAll = System.IO.File.ReadAllText(ConfigFileInfo.FullName)
            Try
                Lines = TextAll.Split(vbNewLine)
                Dim InComment As Boolean = False
                For Each Line As String In Lines
                    ' Each line is lowercased, trimmed and stripped of double quotes, so keys
                    ' match in any case and the stored host ends up lowercase. Example:
                    ' "ProxyHost": "myproxy", becomes proxyhost: myproxy, here.
                    Dim NewLine As String = Line.ToLower().Trim().Replace("""", "")
                    ' Only lines that begin with the opening or closing marker switch the comment
                    ' state, and those marker lines are never read as settings.
                    If NewLine.StartsWith("/*") Then
                        InComment = True
                    ElseIf NewLine.StartsWith("*/") Then
                        InComment = False
                    ElseIf Not InComment Then
                        If NewLine.StartsWith("proxyhost") Then
                            ' The value is the text between the first and second colon, trimmed
                            ' and with commas removed. Continuing the example, proxyhost: myproxy,
                            ' gives myproxy.
                            ProxyHost = NewLine.Split(":")(1).Trim().Replace(",", "")
                        End If
                        If NewLine.StartsWith("proxyport") Then
                            ' Example: proxyport: 8080, gives 8080. A value that does not parse
                            ' leaves ProxyPort at 0 through TryParse.
                            Dim NewPort As String = NewLine.Split(":")(1).Trim().Replace(",", "")
                            If NewPort <> "" Then
                                Int32.TryParse(NewPort, ProxyPort)
                            End If
                        End If
                    End If
                Next
                ' The settings are checked only when something was given. A host that starts with
                ' a scheme prefix, or a port of 0 with any host other than bypass, is rejected
                ' with a message. Both values are then cleared, so downloads use the default
                ' proxy.
                If (ProxyHost <> "" OrElse ProxyPort <> 0) Then
                    If (ProxyHost.StartsWith("http://") OrElse
                        ProxyHost.StartsWith("https://") OrElse
                        (ProxyPort = 0 And ProxyHost <> "bypass")) Then
                        MessageBox.Show("Invalid Proxy details Specified - " & ProxyHost, String.Format("Tortenix {0} - Get Proxy Details", ProductName))
                        ProxyHost = ""
                        ProxyPort = 0
                    End If
                End If
            Catch ex As Exception
                ' Any exception while scanning the lines lands here. The message is shown, and the
                ' proxy values stay as they were when the failure happened.
                MessageBox.Show("Invalid Data Folder Directory Specified - " & ex.Message, String.Format("Tortenix {0} - Get Data Folder", ProductName))
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Starts one asynchronous zip download into SaveFileAs and returns at once. True means the
    ''' download was started; False means setting it up threw. The transfer's result arrives later
    ''' in the completion handler, and the run continues from there.
    ''' </summary>
    Private Function DownloadDistribution(FileID As Guid, SaveFileAs As String, DownloadFile As String, DistributionType As DistributionTypeEnum) As Boolean
        Dim DistributionTypeValue As String
        ' Path suffix on the update server that selects the production or staging set of files.
        DistributionTypeValue = "productionnet6"
        If DistributionType = DistributionTypeEnum.Staging Then
            DistributionTypeValue = "stagingnet6"
        End If
        Try
            Dim WebClientForFile As New System.Net.WebClient With {
                    .UseDefaultCredentials = True
                }
            ' Same proxy rules as the manifest download in CheckForNewFiles: bypass disables the
            ' proxy, an empty host keeps the default, and otherwise host and port form an http
            ' proxy address.
            If ProxyHost = "bypass" Then
                WebClientForFile.Proxy = Nothing
            ElseIf ProxyHost <> "" Then
                Dim WebProxyForFile As New System.Net.WebProxy With {
                    .Address = New System.Uri("http://" & ProxyHost & ":" & ProxyPort)
                }
                WebClientForFile.Proxy = WebProxyForFile
            End If
            AddHandler WebClientForFile.DownloadProgressChanged, Sub(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
                                                                     ' Estimates bytes received from the percentage and
                                                                     ' the manifest Size rather than from real byte
                                                                     ' counts. Example: Size 2000 at 45% stores 900. No
                                                                     ' PropertyChanged is raised here, so the view
                                                                     ' refreshes BytesProcessed only when a download
                                                                     ' completes.
                                                                     UpdatedFileList(FileID).BytesProcessed = UpdatedFileList(FileID).Size * e.ProgressPercentage / 100
                                                                 End Sub
            AddHandler WebClientForFile.DownloadFileCompleted, Sub(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
                                                                   ' On error, a message is shown with the exception,
                                                                   ' its inner exception and the proxy in use, and the
                                                                   ' entry keeps its partial byte count. The counter
                                                                   ' below is still decremented, so the run still goes
                                                                   ' on to ProcessDownloads.
                                                                   If Not e.Error Is Nothing Then
                                                                       Dim Msg As String = e.Error.Message
                                                                       If Not e.Error.InnerException Is Nothing Then
                                                                           Msg = Msg & vbNewLine & e.Error.InnerException.Message
                                                                       End If
                                                                       Msg = Msg & vbNewLine & vbNewLine & "Settings"
                                                                       If ProxyHost = "" Then
                                                                           Msg = Msg & vbNewLine & "Proxy : " & "Empty"
                                                                       Else
                                                                           Msg = Msg & vbNewLine & "Proxy : " & ProxyHost & ":" & ProxyPort
                                                                       End If
                                                                       MsgBox("Download Error for file - " & DownloadFile & vbNewLine & Msg)
                                                                   Else
                                                                       ' On success, the entry is set to its full Size, so
                                                                       ' BytesProcessed reaches the queued total once every
                                                                       ' download succeeds.
                                                                       CurrentFile = DownloadFile
                                                                       CurrentFileNo = CurrentFileNo + 1
                                                                       UpdatedFileList(FileID).BytesProcessed = UpdatedFileList(FileID).Size
                                                                       LogFileWriter.WriteLine(Now.ToString & " - " & "Download " & DownloadFile & " completed")
                                                                       RaisePropertyChanged("BytesProcessed")
                                                                   End If
                                                                   ' Runs for both outcomes. The completion that takes
                                                                   ' the count to zero calls ProcessDownloads from
                                                                   ' within this handler, so extraction starts only
                                                                   ' after every started download has ended.
                                                                   Interlocked.Decrement(DownloadsInProgressFileCnt)
                                                                   If DownloadsInProgressFileCnt = 0 Then
                                                                       ProcessDownloads()
                                                                   End If
                                                               End Sub
            ' The server path is the distribution suffix followed by the zip's relative name,
            ' which can include the component's subfolder. The file is saved under the same
            ' relative name beneath SaveFileAs.
            Dim DownloadUri As New Uri(String.Format("https://updates.example/distribution{0}/{1}", DistributionTypeValue, DownloadFile))
            LogFileWriter.WriteLine(Now.ToString & " - " & "Download " & DownloadUri.ToString & " to " & SaveFileAs)
            WebClientForFile.DownloadFileAsync(DownloadUri, String.Format("{0}/{1}", SaveFileAs, DownloadFile))
            ' Counted only after DownloadFileAsync returns, so a download whose setup throws is
            ' never counted.
            Interlocked.Increment(DownloadsInProgressFileCnt)
            Return True
        Catch ex As Exception
            ' A setup failure is reported only through the return value; CheckForNewFiles shows
            ' the message.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the folder of the running assembly without a trailing separator, found by cutting
    ''' the path at its last backslash. When that path contains the fixed name string checked below
    ''' past its first character, a fixed installation folder is returned instead and RunningInDebug
    ''' is set. Every caller goes through here, so all derived paths switch together.
    ''' </summary>
    Private Function GetExecutingFolder() As String
        Dim ExecutingFolder As String
        ExecutingFolder = Assembly.GetExecutingAssembly.Location
        ExecutingFolder = ExecutingFolder.Substring(0, ExecutingFolder.LastIndexOf("\"))
        If (ExecutingFolder.IndexOf("Tortenix.Xperios.Updater") > 0) Then
            ExecutingFolder = "C:\Program Files (x86)\Tortenix\XperiosTest"
            RunningInDebug = True
        End If
        Return ExecutingFolder
    End Function

    ''' <summary>
    ''' Installs the downloaded files in stages: extract, archive, prune, copy, clean up. A failure
    ''' while extracting or archiving stops the run. Later stages log or show errors per file and
    ''' carry on.
    ''' </summary>
    Private Sub ProcessDownloads()
        Dim ExecutingFolder As String = GetExecutingFolder()
        ' Backup location for the current executables and settings, emptied and refilled on every
        ' run.
        Dim ArchieveFolder As String = ExecutingFolder & "\Archive"
        Try
            For Each cf In UpdatedFileList.Values
                ' The zip name is the component name with its last extension replaced. Example:
                ' App.dll gives App.zip, and App.exe.config gives App.exe.zip, placed under
                ' FilePath when one is set. This matches the name DownloadDistribution fetched.
                Dim ZipFile As String = System.IO.Path.GetFileNameWithoutExtension(cf.FileName) & ".zip"
                If cf.FilePath <> "" Then
                    ZipFile = System.IO.Path.Combine(cf.FilePath, ZipFile)
                End If
                Dim DistributionFileInfo As New System.IO.FileInfo(System.IO.Path.Combine(BaseDistributionLocation, ZipFile))
                ' A missing zip, for instance after a failed download, is only logged, and that
                ' component is skipped.
                If DistributionFileInfo.Exists Then
                    Dim DestinationFileFolder As String = UpdateLocation
                    If cf.FilePath <> "" Then
                        DestinationFileFolder = System.IO.Path.Combine(UpdateLocation, cf.FilePath)
                    End If
                    Dim DestinationFileFolderInfo = New System.IO.DirectoryInfo(DestinationFileFolder)
                    If Not DestinationFileFolderInfo.Exists Then
                        DestinationFileFolderInfo.Create()
                    End If
                    Dim DestinationFileInfo = New System.IO.FileInfo(System.IO.Path.Combine(DestinationFileFolderInfo.FullName, cf.FileName))
                    ' ExtractToDirectory without an overwrite flag throws when a target file
                    ' already exists, so the component's own file is removed first.
                    If DestinationFileInfo.Exists Then
                        DestinationFileInfo.Delete()
                    End If
                    System.IO.Compression.ZipFile.ExtractToDirectory(DistributionFileInfo.FullName, DestinationFileFolder)
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Extracted " & DistributionFileInfo.FullName & " to " & DestinationFileFolder)
                Else
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Extract failed " & DistributionFileInfo.FullName)
                End If
            Next
        Catch ex As Exception
            ' An extraction failure ends the run before anything in the installation folder is
            ' touched, and ProcessCompleted stays False.
            MessageBox.Show(ex.Message, "Process Downloaded Files")
            RaiseEvent UpdateComplete(Me, New EventArgs)
            LogFileWriter.Close()
            Exit Sub
        End Try

        Dim DirInfo As System.IO.DirectoryInfo
        Dim DeleteFile As System.IO.FileInfo
        DirInfo = New System.IO.DirectoryInfo(ExecutingFolder)
        ' Leftovers from an earlier run are removed so the renames below can reuse the .old names.
        ' Failures are ignored, and any file that cannot be deleted stays.
        For Each DeleteFile In DirInfo.GetFiles("*.old")
            Try
                DeleteFile.Delete()
            Catch ex As Exception
            End Try
        Next

        Dim ArchiveFolderInfo As DirectoryInfo
        ArchiveFolderInfo = New DirectoryInfo(ArchieveFolder)
        Try
            ' The archive is emptied and refilled with the current dll, exe, exe.config and json
            ' files before anything is removed or replaced. A failure here stops the run.
            If ArchiveFolderInfo.Exists Then
                ArchiveFolderInfo.Delete(True)
            End If
            ArchiveFolderInfo.Create()
            LogFileWriter.WriteLine(Now.ToString & " - " & "Archive Folder Created")
            For Each ArchiveFile In DirInfo.GetFiles("*.dll")
                ArchiveFile.CopyTo(ArchieveFolder & "\" & ArchiveFile.Name, True)
            Next
            For Each ArchiveFile In DirInfo.GetFiles("*.exe")
                ArchiveFile.CopyTo(ArchieveFolder & "\" & ArchiveFile.Name, True)
            Next
            For Each ArchiveFile In DirInfo.GetFiles("*.exe.config")
                ArchiveFile.CopyTo(ArchieveFolder & "\" & ArchiveFile.Name, True)
            Next
            For Each ArchiveFile In DirInfo.GetFiles("*.json")
                ArchiveFile.CopyTo(ArchieveFolder & "\" & ArchiveFile.Name, True)
            Next
            LogFileWriter.WriteLine(Now.ToString & " - " & "Existing Files Archived")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Create Archive")
            RaiseEvent UpdateComplete(Me, New EventArgs)
            LogFileWriter.Close()
            Exit Sub
        End Try

        ' Deferred query over the manifest, run again by each lookup below.
        Dim Components = From Component In Doc.Descendants("Component") Select Component
        ' Each dll, exe, exe.config and json file in the top folder whose name matches no manifest
        ' Component name is deleted; a copy remains in the archive. Files in subfolders are not
        ' checked.
        For Each DeleteFile In DirInfo.GetFiles("*.dll")
            Dim FoundFiles = From Component In Components Where Component.Element("Name").Value = DeleteFile.Name
            Try
                If (Not FoundFiles.Any()) Then
                    DeleteFile.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " remove error - " & ex.Message)
            End Try
        Next
        For Each DeleteFile In DirInfo.GetFiles("*.exe")
            Dim FoundFiles = From Component In Components Where Component.Element("Name").Value = DeleteFile.Name
            Try
                If (Not FoundFiles.Any()) Then
                    DeleteFile.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " remove error - " & ex.Message)
            End Try
        Next
        For Each DeleteFile In DirInfo.GetFiles("*.exe.config")
            Dim FoundFiles = From Component In Components Where Component.Element("Name").Value = DeleteFile.Name
            Try
                If (Not FoundFiles.Any()) Then
                    DeleteFile.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " remove error - " & ex.Message)
            End Try
        Next
        For Each DeleteFile In DirInfo.GetFiles("*.json")
            Dim FoundFiles = From Component In Components Where Component.Element("Name").Value = DeleteFile.Name
            Try
                If (Not FoundFiles.Any()) Then
                    DeleteFile.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & DeleteFile.Name & " remove error - " & ex.Message)
            End Try
        Next

        Dim DeleteDir As DirectoryInfo
        ' Both architecture folders are removed whole. Errors are logged, and the run continues.
        DeleteDir = New DirectoryInfo(ExecutingFolder & "\x64")
        Try
            If DeleteDir.Exists Then
                DeleteDir.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & DeleteDir.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & DeleteDir.Name & " remove error - " & ex.Message)
        End Try

        DeleteDir = New DirectoryInfo(ExecutingFolder & "\x86")
        Try
            If DeleteDir.Exists Then
                DeleteDir.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & DeleteDir.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & DeleteDir.Name & " remove error - " & ex.Message)
        End Try

        LogFileWriter.WriteLine("")
        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy updated files to installation")
        LogFileWriter.WriteLine("")

        ' From here on, the source is the Updates folder, where the new versions were extracted.
        DirInfo = New DirectoryInfo(UpdateLocation)

        Try
            LogFileWriter.WriteLine("")
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy dll updated files to installation from " & ExecutingFolder)
            LogFileWriter.WriteLine("")
            ' For each new dll, the installed file is first renamed to its name plus .old, and
            ' then the new file is copied in. MoveTo fails if the .old name is already taken,
            ' which the earlier .old cleanup prevents. Errors show a message box per file, and the
            ' loop continues.
            For Each ExeFileInfo In DirInfo.GetFiles("*.dll")
                Dim ExistingExeFileInfo As New FileInfo(ExecutingFolder & "\" & ExeFileInfo.Name)
                Try
                    If ExistingExeFileInfo.Exists Then
                        ExistingExeFileInfo.MoveTo(ExecutingFolder & "\" & ExeFileInfo.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & ExeFileInfo.Name & " renamed to old")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExistingExeFileInfo.Name, "Update Installation copy (a1) " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
                Try
                    ExeFileInfo.CopyTo(ExecutingFolder & "\" & ExeFileInfo.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & ExeFileInfo.FullName & " moved to " & ExecutingFolder & "\" & ExeFileInfo.Name)
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & ExeFileInfo.Name, "Update Installation copy (a2) " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy DLL's Failed for " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        DirInfo = New DirectoryInfo(UpdateLocation)

        LogFileWriter.WriteLine("")
        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy config updated files to installation from " & ExecutingFolder)
        LogFileWriter.WriteLine("")
        Try
            ' Same rename-then-copy pattern for exe.config files.
            For Each ExeFileInfo In DirInfo.GetFiles("*.exe.config")
                Dim ExistingExeFileInfo As New FileInfo(ExecutingFolder & "\" & ExeFileInfo.Name)
                Try
                    If ExistingExeFileInfo.Exists Then
                        ExistingExeFileInfo.MoveTo(ExecutingFolder & "\" & ExeFileInfo.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & ExeFileInfo.Name & " renamed to old")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExistingExeFileInfo.Name, "Update Installation copy " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
                Try
                    ExeFileInfo.CopyTo(ExecutingFolder & "\" & ExeFileInfo.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & ExeFileInfo.FullName & " moved to " & ExecutingFolder & "\" & ExeFileInfo.Name)
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & ExeFileInfo.Name, "Update Installation copy " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy exe.config's Failed for " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        ' Same again for json files. DirInfo is reused by the exe loop that follows.
        DirInfo = New DirectoryInfo(UpdateLocation)
        Try
            For Each ExeFileInfo In DirInfo.GetFiles("*.json")
                Dim ExistingExeFileInfo As New FileInfo(ExecutingFolder & "\" & ExeFileInfo.Name)
                Try
                    If ExistingExeFileInfo.Exists Then
                        ExistingExeFileInfo.MoveTo(ExecutingFolder & "\" & ExeFileInfo.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & ExeFileInfo.Name & " renamed to old")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExistingExeFileInfo.Name, "Update Installation copy " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
                Try
                    ExeFileInfo.CopyTo(ExecutingFolder & "\" & ExeFileInfo.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & ExeFileInfo.FullName & " moved to " & ExecutingFolder & "\" & ExeFileInfo.Name)
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & ExeFileInfo.Name, "Update Installation copy " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy json's Failed for " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        Try
            For Each ExeFileInfo In DirInfo.GetFiles("*.exe")
                Dim ExeFileName As String = ExeFileInfo.Name
                ' One fixed exe name is never replaced by this loop. For the other exe files, any
                ' stale .old copy is deleted before the rename, so MoveTo cannot collide with it.
                If ExeFileName <> "Tortenix.Xperios.Updater.exe" Then
                    Try
                        Dim ExistingExeFileObsoleteInfo As New FileInfo(ExecutingFolder & "\" & ExeFileInfo.Name & ".old")
                        If ExistingExeFileObsoleteInfo.Exists Then
                            ExistingExeFileObsoleteInfo.Delete()
                        End If
                        Dim ExistingExeFileInfo As New FileInfo(ExecutingFolder & "\" & ExeFileInfo.Name)
                        If ExistingExeFileInfo.Exists Then
                            ExistingExeFileInfo.MoveTo(ExecutingFolder & "\" & ExeFileInfo.Name & ".old")
                            LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & ExeFileInfo.Name & " renamed to old")
                        End If
                        ExeFileInfo.CopyTo(ExecutingFolder & "\" & ExeFileInfo.Name, True)
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExeFileInfo.FullName & " moved to " & ExecutingFolder & "\" & ExeFileInfo.Name)
                    Catch ex As Exception
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExeFileInfo.Name & " update error - " & ex.Message)
                        MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & ExeFileInfo.Name, "Update Installation copy " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                    End Try
                End If
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy EXE's Failed for " & System.Reflection.Assembly.GetExecutingAssembly().FullName)

        End Try

        Try
            Dim ToLocPath As String
            Dim ToLocDirInfo As System.IO.DirectoryInfo
            Dim UpdateDirInfo As New DirectoryInfo(UpdateLocation)
            Dim ExecutableFileInfo As FileInfo
            Dim ExecutableObsoleteFileInfo As FileInfo
            ' Each immediate subfolder of Updates is mirrored by name into the installation, and
            ' only its top-level dll files are copied, using the same rename-then-copy pattern.
            ' Deeper levels and other file types are not copied here.
            For Each FolderInfo In UpdateDirInfo.GetDirectories
                ToLocPath = System.IO.Path.Combine(ExecutingFolder, FolderInfo.Name)
                ToLocDirInfo = New DirectoryInfo(ToLocPath)
                If Not ToLocDirInfo.Exists Then
                    ToLocDirInfo.Create()
                End If
                For Each ExeFileInfo In FolderInfo.GetFiles("*.dll")
                    ExecutableFileInfo = New FileInfo(ToLocPath & "\" & ExeFileInfo.Name)
                    Try
                        ExecutableObsoleteFileInfo = New FileInfo(ToLocPath & "\" & ExeFileInfo.Name & ".old")
                        If ExecutableObsoleteFileInfo.Exists Then
                            ExecutableObsoleteFileInfo.Delete()
                        End If
                        If ExecutableFileInfo.Exists Then
                            ExecutableFileInfo.MoveTo(ToLocPath & "\" & ExeFileInfo.Name & ".old")
                            LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & ExeFileInfo.Name & " renamed to old")
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " - " & ExecutableFileInfo.Name, "Update Installation Resource copy (a1) " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                    End Try
                    Try
                        ExeFileInfo.CopyTo(ToLocPath & "\" & ExeFileInfo.Name, True)
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExeFileInfo.FullName & " moved to " & ExecutingFolder & "\" & ExeFileInfo.Name)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & ExeFileInfo.Name, "Update Installation Resource copy (a2) " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
                    End Try
                Next
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Resource DLL's Failed for " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        Try
            Dim FileInfoSource As System.IO.FileInfo
            ' Only a subfolder named runtimes, in any letter case, triggers this step. It builds a
            ' fixed set of runtime and native folders under the installation and copies a fixed
            ' list of files, each only if it exists in Updates. Nothing else under runtimes is
            ' copied.
            For Each FolderInfo In New System.IO.DirectoryInfo(UpdateLocation).GetDirectories
                Select Case FolderInfo.Name.ToLower
                    Case "runtimes"
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win\lib")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win\lib\net6.0")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-arm")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-arm\native")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-arm64")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-arm64\native")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x64")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x64\native")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x86")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        DirInfo = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x86\native")
                        If Not DirInfo.Exists Then
                            DirInfo.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.FullName & " Created")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win-arm\native\e_sqlite3.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win-arm\native\e_sqlite3.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-arm\native\e_sqlite3.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\e_sqlite3.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\e_sqlite3.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x64\native\e_sqlite3.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win-x86\native\e_sqlite3.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win-x86\native\e_sqlite3.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x86\native\e_sqlite3.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win-arm64\native\WebView2Loader.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win-arm64\native\WebView2Loader.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-arm64\native\WebView2Loader.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\WebView2Loader.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\WebView2Loader.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x64\native\WebView2Loader.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win-x86\native\WebView2Loader.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win-x86\native\WebView2Loader.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x86\native\WebView2Loader.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win\lib\net6.0\Microsoft.Win32.SystemEvents.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win\lib\net6.0\Microsoft.Win32.SystemEvents.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win\lib\net6.0\Microsoft.Win32.SystemEvents.dll")
                        End If
                        FileInfoSource = New FileInfo(UpdateLocation & "\runtimes\win\lib\net6.0\System.Drawing.Common.dll")
                        If FileInfoSource.Exists Then
                            FileInfoSource.CopyTo(ExecutingFolder & "\runtimes\win\lib\net6.0\System.Drawing.Common.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & FileInfoSource.FullName & " Copied to " & ExecutingFolder & "\runtimes\win\lib\net6.0\System.Drawing.Common.dll")
                        End If
                End Select
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Runtime Failed for " & System.Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        DirInfo = New DirectoryInfo(ExecutingFolder)

        LogFileWriter.WriteLine(Now.ToString & " - " & "Deleting Old Files from " & DirInfo.FullName)

        ' Second cleanup of .old files, which now covers the files renamed above. Any file that
        ' cannot be deleted is logged and left, and the next run's first cleanup tries it again.
        For Each OldFileInfo In DirInfo.GetFiles("*.old")
            Try
                LogFileWriter.WriteLine(Now.ToString & " - " & "Deleting " & OldFileInfo.FullName)
                OldFileInfo.Delete()
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & "Deleting Failed - " & OldFileInfo.FullName & " - " & ex.Message)
            End Try
        Next

        ' Both working folders are removed, so the next run starts with fresh ones.
        DirInfo = New DirectoryInfo(ExecutingFolder & "\" & "Distribution")
        Try
            If (DirInfo.Exists) Then
                DirInfo.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.Name & " remove error - " & ex.Message)
        End Try
        DirInfo = New DirectoryInfo(ExecutingFolder & "\" & "Updates")
        Try
            If (DirInfo.Exists) Then
                DirInfo.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & DirInfo.Name & " remove error - " & ex.Message)
        End Try
        ' ProcessCompleted is set before the event, so handlers see success, and setting it also
        ' stops IncrementProgress. The log is closed last, after the handlers return.
        ProcessCompleted = True
        RaiseEvent UpdateComplete(Me, New EventArgs)
        LogFileWriter.WriteLine(Now.ToString & " - " & "Updated Completed")
        LogFileWriter.Close()
    End Sub

    ''' <summary>
    ''' Recursively replaces a folder under InstalledLocation with a copy of SourceDirInfo. The
    ''' target, named with the source name lowercased, is deleted and recreated, and then the files
    ''' are copied into it. Each subfolder is handled by a recursive call that uses the target as
    ''' its new base.
    ''' </summary>
    Private Sub CopyDirContents(ByVal InstalledLocation As String, ByVal SourceDirInfo As System.IO.DirectoryInfo)
        Dim ToLocPath As String
        Dim DirInfo As System.IO.DirectoryInfo
        ToLocPath = InstalledLocation + "\" + SourceDirInfo.Name.ToLower
        DirInfo = New DirectoryInfo(ToLocPath)
        If DirInfo.Exists Then
            DirInfo.Delete(True)
        End If
        DirInfo.Create()
        For Each UpdateFileInfo In SourceDirInfo.GetFiles
            UpdateFileInfo.CopyTo(InstalledLocation + "\" + SourceDirInfo.Name + "\" + UpdateFileInfo.Name, True)
        Next
        For Each SubUpdateDirInfo In SourceDirInfo.GetDirectories
            CopyDirContents(InstalledLocation & "\" & SourceDirInfo.Name, SubUpdateDirInfo)
        Next
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Stores Value into the caller's field and returns True when the two differ by Object.Equals,
    ''' or whenever the field holds Nothing, even if Value is also Nothing. The event is raised here
    ''' only when PropertyName is given. The setters in this class never pass it because they raise
    ''' the event themselves; passing both would raise it twice.
    ''' </summary>
    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, Optional PropertyName As String = "") As Boolean
        Dim NewValue As t = Value
        If LocalStore Is Nothing OrElse Not Object.Equals(LocalStore, NewValue) Then
            LocalStore = NewValue
            If PropertyName <> "" Then
                RaisePropertyChanged(PropertyName)
            End If
            Return True
        End If
        Return False ' no need to update
    End Function

    Public Sub RaisePropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

    ''' <summary>
    ''' Populated with some default settings every time a new MainWindowViewModel is created at design-time.
    ''' </summary>
    Public Shared ReadOnly Property MainWindowViewModel_DesignMode() As MainWindowViewModel
        Get
            ' With Staging set, the designer shows the staging wording of DistributionTypeDsc.
            Return New MainWindowViewModel() With {
                .DistributionType = DistributionTypeEnum.Staging,
                .CurrentFile = "(Current File)"
            }
        End Get
    End Property

    ''' <summary>
    ''' Production is 0, so a new view model targets production unless DistributionType is set.
    ''' </summary>
    Public Enum DistributionTypeEnum As Integer
        Production
        Staging
    End Enum

    ''' <summary>
    ''' Per-download record stored in UpdatedFileList. FilePath is the subfolder relative to both
    ''' Distribution and the installation, and it is empty for the top folder. Size comes from the
    ''' manifest, and BytesProcessed comes from the download handlers.
    ''' </summary>
    Friend Class UpdatedFile
        Friend FilePath As String
        Friend FileName As String
        Friend Size As Double
        Friend BytesProcessed As Double

        Friend Sub New(FilePath As String, FileName As String)
            Me.FilePath = FilePath
            Me.FileName = FileName
        End Sub
    End Class

    ''' <summary>
    ''' Entry point of the run. It loads the proxy settings, opens a log, fetches and parses the
    ''' manifest, decides for each component whether a download is needed, then starts the downloads
    ''' and returns. When at least one download starts, the run finishes later in ProcessDownloads
    ''' through the completion handlers. If the manifest cannot be fetched or read, it raises
    ''' UpdateComplete and returns early.
    ''' </summary>
    Async Function CheckForNewFiles() As Task
        LoadConfig("Xperios")
        Dim DistributionTypeValue As String
        DistributionTypeValue = "productionnet6"
        If DistributionType = DistributionTypeEnum.Staging Then
            DistributionTypeValue = "stagingnet6"
        End If
        Try
            Dim LogPath As String
            Dim LogFileName As String
            Dim LogDirInfo As DirectoryInfo
            ' Logs go to a staging or production folder under the local application data folder.
            ' Log files created more than a day ago are deleted on each run.
            LogPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                             "Tortenix\" & If(DistributionTypeValue = "stagingnet6", "XperiosStaging", "Xperios") & "\Logs")
            LogDirInfo = New DirectoryInfo(LogPath)
            If Not LogDirInfo.Exists Then
                LogDirInfo.Create()
            Else
                For Each LogDelFileInfo As FileInfo In LogDirInfo.GetFiles.Where(Function(x) x.CreationTime < Now.AddDays(-1))
                    LogDelFileInfo.Delete()
                Next
            End If
            LogFileName = System.IO.Path.Combine(LogPath, String.Format("Xperios_{0: yyMMddHHmmss}_Update.log", Now))
            LogFileWriter = New StreamWriter(LogFileName)
            LogFileWriter.WriteLine(Now.ToString & " - " & "Starting (.Net Updater)")
        Catch ex As Exception
            ' If opening the log fails, StreamWriter.Null discards all later writes, so the run
            ' goes on without a log.
            If LogFileWriter Is Nothing Then LogFileWriter = StreamWriter.Null
        End Try

        Dim ExecutingFolder As String = GetExecutingFolder()
        LogFileWriter.WriteLine(Now.ToString & " - " & "Distribution Type is " & DistributionTypeValue)
        BaseDistributionLocation = ExecutingFolder & "\" & "Distribution"
        LogFileWriter.WriteLine(Now.ToString & " - " & "Distribution Folder is " & BaseDistributionLocation)
        Dim DirInfo As System.IO.DirectoryInfo
        ' The Distribution folder is deleted and recreated, so no zip from an earlier run can be
        ' extracted.
        DirInfo = New DirectoryInfo(BaseDistributionLocation)
        If (DirInfo.Exists) Then
            DirInfo.Delete(True)
            LogFileWriter.WriteLine(Now.ToString & " - " & "Deleted Distribution Folder")
        End If
        DirInfo.Create()
        ' IncrementProgress is an Async Sub, so this await finishes as soon as that method reaches
        ' its first delay. Its loop keeps cycling Progress in the background until
        ' ProcessCompleted is set.
        Await Task.Run(Sub() IncrementProgress())

        Try
            DownloadingManifest = True
            Dim WebClientForFile As New System.Net.WebClient With {
                .UseDefaultCredentials = True
            }
            If ProxyHost = "bypass" Then
                WebClientForFile.Proxy = Nothing
            ElseIf ProxyHost <> "" Then
                Dim WebProxyForFile As New System.Net.WebProxy With {
                    .Address = New System.Uri("http://" & ProxyHost & ":" & ProxyPort)
                }
                WebClientForFile.Proxy = WebProxyForFile
            End If
            ' The handler only records the outcome; the loop below waits for it by polling the
            ' flag once a second.
            AddHandler WebClientForFile.DownloadFileCompleted, Sub(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
                                                                   DownloadingManifest = False
                                                                   DownloadException = e.Error
                                                               End Sub
            Dim DownloadUri As New Uri(String.Format("https://updates.example/distribution{0}/{1}", DistributionTypeValue, "Manifest.xml"))
            WebClientForFile.DownloadFileAsync(DownloadUri, String.Format("{0}/{1}", BaseDistributionLocation, "Manifest.xml"))
            While DownloadingManifest
                Await Task.Delay(1000)
            End While
            ' A failed manifest download shows its details, ends the run with UpdateComplete and
            ' closes the log, and ProcessCompleted stays False.
            If Not DownloadException Is Nothing Then
                Dim Msg As String = DownloadException.Message
                If Not DownloadException.InnerException Is Nothing Then
                    Msg = Msg & vbNewLine & DownloadException.InnerException.Message
                End If
                Msg = Msg & vbNewLine & vbNewLine & "Settings"
                If ProxyHost = "" Then
                    Msg = Msg & vbNewLine & "Proxy : " & "Empty"
                Else
                    Msg = Msg & vbNewLine & "Proxy : " & ProxyHost & ":" & ProxyPort
                End If
                MsgBox("Download Error for file - " & "Manifest.xml" & vbNewLine & Msg)
                RaiseEvent UpdateComplete(Me, New EventArgs)
                LogFileWriter.Close()
                Exit Function
            End If
            Dim XMLText As String
            XMLText = System.IO.File.ReadAllText(BaseDistributionLocation & "\Manifest.xml")
            ' Read errors and parse errors fall to the Catch below, which ends the run the same
            ' way.
            Doc = XDocument.Parse(XMLText)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check For Updates")
            RaiseEvent UpdateComplete(Me, New EventArgs)
            LogFileWriter.Close()
            Exit Function
        End Try

        LogFileWriter.WriteLine(Now.ToString & " - " & "Manifest Downloaded")

        Dim NoOfDownloads As Int32 = 0

        Try

            Dim LocPara1 As Int32 = 0
            Dim LocPara2 As Int32 = 0
            Dim LocPara3 As Int32 = 0
            Dim LocPara4 As Int32 = 0

            ' Updates is emptied too, so extraction in ProcessDownloads starts from a clean
            ' folder.
            UpdateLocation = ExecutingFolder & "\Updates"

            DirInfo = New DirectoryInfo(UpdateLocation)
            If DirInfo.Exists Then
                DirInfo.Delete(True)
            End If

            DirInfo.Create()

            ' Reset before any download is started in this run.
            DownloadsInProgressFileCnt = 0
            Dim Components = From Component In Doc.Descendants("Component") Select Component

            NoOfFiles = Components.Count

            Dim para1 As Int32 = 0
            Dim para2 As Int32 = 0
            Dim para3 As Int32 = 0
            Dim para4 As Int32 = 0

            Dim NoOfDownloadsRequired As Int32 = 0

            ' Ordering by a Boolean puts False first, so the component whose name equals the
            ' compared string is handled before all others. The rest keep their manifest order,
            ' because OrderBy is stable. That first component's installed version is captured into
            ' para1 to para4 for the config entry below.
            For Each ComponentElement In Components.OrderBy(Function(x) CStr(x.Element("Name")) <> "Tortenix.exe")

                Dim FileName As String = ComponentElement.Element("Name")
                Dim UpdatedFileMajorVersion As Int32 = ComponentElement.Element("MajorVersion")
                Dim UpdatedFileMinorVersion As Int32 = ComponentElement.Element("MinorVersion")
                Dim UpdatedFileBuild As Int32 = ComponentElement.Element("Build")
                Dim UpdatedFileRevision As Int32 = ComponentElement.Element("Revision")
                Dim Size As Int32 = ComponentElement.Element("Size")
                ' Elements are read through explicit XElement conversions; an absent FilePath
                ' converts to Nothing and is turned into an empty string.
                Dim FilePath As String = ComponentElement.Element("FilePath")
                If FilePath Is Nothing Then
                    FilePath = ""
                End If

                Dim ExecutingFilePathNameStr As String
                ExecutingFilePathNameStr = ExecutingFolder & "\" & FileName

                ' The installed file is looked for in the same relative subfolder the component
                ' will be copied into.
                If FilePath <> "" Then
                    ExecutingFilePathNameStr = ExecutingFolder & "\" & FilePath & "\" & FileName
                End If

                Dim ExecutableFileInfo = New System.IO.FileInfo(ExecutingFilePathNameStr)

                ' LocPara1 to LocPara4 hold the installed version for the comparison below. They
                ' are reset for each component, so a value from the previous component cannot
                ' carry over.
                If ExecutableFileInfo.Exists Then
                    LocPara1 = 0
                    LocPara2 = 0
                    LocPara3 = 0
                    LocPara4 = 0
                    Dim FileNameTmp As String = FileName.ToLower
                    ' The config file takes the first component's installed version instead of its
                    ' own, so it is replaced only when the manifest lists a config version newer
                    ' than that. If that component was missing, para1 to para4 are still 0.
                    If FileNameTmp = "tortenix.exe.config" Then                 ' Dont want to list config file as this can be customised
                        LocPara1 = para1
                        LocPara2 = para2
                        LocPara3 = para3
                        LocPara4 = para4
                    Else
                        Try
                            Dim VerInfo As FileVersionInfo
                            VerInfo = FileVersionInfo.GetVersionInfo(ExecutableFileInfo.FullName)
                            LocPara1 = VerInfo.FileMajorPart
                            LocPara2 = VerInfo.FileMinorPart
                            LocPara3 = VerInfo.FileBuildPart
                            LocPara4 = VerInfo.FilePrivatePart
                        Catch ex As Exception

                        End Try
                        If FileName = "Tortenix.exe" Then
                            para1 = LocPara1
                            para2 = LocPara2
                            para3 = LocPara3
                            para4 = LocPara4
                        End If
                    End If
                    LogFileWriter.WriteLine(Now.ToString & " - " & String.Format("{0} {1}.{2}.{3}.{4} Current Version {5}.{6}.{7}.{8}", FileName, UpdatedFileMajorVersion, UpdatedFileMinorVersion, UpdatedFileBuild, UpdatedFileRevision, LocPara1, LocPara2, LocPara3, LocPara4))
                Else
                    ' A missing file gets -1 in every part, so any manifest version of 0 or more
                    ' compares as newer and the component is downloaded.
                    LocPara1 = -1
                    LocPara2 = -1
                    LocPara3 = -1
                    LocPara4 = -1
                    LogFileWriter.WriteLine(Now.ToString & " - " & String.Format("{0} {1}.{2}.{3}.{4} Current Version does not exist", FileName, UpdatedFileMajorVersion, UpdatedFileMinorVersion, UpdatedFileBuild, UpdatedFileRevision))
                End If

                ' Tortenix.exe comes first only to give its version to tortenix.exe.config; it is not downloaded.
                If FileName = "Tortenix.exe" Then Continue For

                If UpdatedFileMajorVersion = 0 Or
                    UpdatedFileMajorVersion > LocPara1 Or
                    (UpdatedFileMajorVersion = LocPara1 And UpdatedFileMinorVersion > LocPara2) Or
                    (UpdatedFileMajorVersion = LocPara1 And UpdatedFileMinorVersion = LocPara2 And UpdatedFileBuild > LocPara3) Or
                    (UpdatedFileMajorVersion = LocPara1 And UpdatedFileMinorVersion = LocPara2 And UpdatedFileBuild = LocPara3 And UpdatedFileRevision > LocPara4) Then
                    NoOfDownloadsRequired = NoOfDownloadsRequired + 1

                    Dim DirInfoDestination As String = BaseDistributionLocation
                    ' SourceFileName is used only for the log line below.
                    Dim SourceFileName As FileInfo = Nothing

                    If FilePath = "" Then
                        SourceFileName = New FileInfo(String.Format("{0}/{1}", BaseDistributionLocation, FileName))
                    Else
                        DirInfoDestination = System.IO.Path.Combine(BaseDistributionLocation, FilePath)
                        Dim DistributionFilePathDirInfo As New System.IO.DirectoryInfo(DirInfoDestination)
                        ' The distribution subfolder must exist before the zip download saves into
                        ' it, so it is created now.
                        If Not DistributionFilePathDirInfo.Exists Then
                            LogFileWriter.WriteLine(Now.ToString & " - " & "Creating " & DirInfoDestination)
                            DistributionFilePathDirInfo.Create()
                        End If
                        SourceFileName = New FileInfo(System.IO.Path.Combine(DistributionFilePathDirInfo.FullName, FileName))
                    End If

                    ' Adds the manifest Size of each queued component; BytesToProcess starts at 0
                    ' for a new view model.
                    BytesToProcess = BytesToProcess + Size

                    Dim NewGuid As Guid = Guid.NewGuid()
                    Dim UpdatedFileItem As New UpdatedFile(FilePath, FileName)
                    UpdatedFileItem.Size = Size
                    UpdatedFileItem.BytesProcessed = 0
                    UpdatedFileList.Add(NewGuid, UpdatedFileItem)
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Added " & SourceFileName.FullName & " to required download")

                Else
                    CurrentFileNo = CurrentFileNo + 1
                End If

            Next

            ' Raised once the queue is built, so the view picks up both totals while
            ' BytesProcessed is still 0.
            RaisePropertyChanged("BytesProcessed")
            RaisePropertyChanged("BytesToProcess")

            ' The zip name is built the same way ProcessDownloads rebuilds it, so both sides agree
            ' on the path under Distribution.
            For Each UpdatedFileItem In UpdatedFileList
                Dim ZipFile As String
                ZipFile = System.IO.Path.GetFileNameWithoutExtension(UpdatedFileItem.Value.FileName)
                ZipFile = ZipFile & ".zip"
                If UpdatedFileItem.Value.FilePath <> "" Then
                    ZipFile = System.IO.Path.Combine(UpdatedFileItem.Value.FilePath, ZipFile)
                End If
                ' Each started download is counted. A failed start shows a message but does not
                ' stop the remaining downloads.
                If DownloadDistribution(UpdatedFileItem.Key, BaseDistributionLocation, ZipFile, DistributionType) Then
                    NoOfDownloads += 1
                Else
                    MessageBox.Show("Failed to Download " & UpdatedFileItem.Value.FileName, "Check For Updates")
                End If
            Next

            ' With nothing started, no completion handler will ever call ProcessDownloads, so the
            ' run is finished here.
            If NoOfDownloads = 0 Then
                ProcessCompleted = True
                RaiseEvent UpdateComplete(Me, New EventArgs)
                LogFileWriter.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check For Updates")
            RaiseEvent UpdateComplete(Me, New EventArgs)
            ' The log is left open when downloads are already running, because their handlers and
            ' ProcessDownloads still write to it and close it.
            If NoOfDownloads = 0 Then LogFileWriter.Close()
            Exit Try
        End Try
    End Function

    ''' <summary>
    ''' Keeps the Progress bar moving: it adds 1 every 250 ms and wraps from 100 back to 1, so one
    ''' full sweep takes about 25 seconds. It stops at the next check after ProcessCompleted becomes
    ''' True.
    ''' </summary>
    Private Async Sub IncrementProgress()
        While Not ProcessCompleted
            If (Progress = 100) Then
                Progress = 1
            Else
                Progress += 1
            End If
            Await Task.Delay(250)
        End While
    End Sub

End Class
