' Runs the updater window's whole job: it reads proxy settings from a config file beside the
' executable, opens a log under local application data, then starts two background tasks. One task
' cycles splash images and text. The other checks for a .NET 8 desktop runtime, downloads an XML
' manifest, compares each listed component's version with the installed file, downloads and
' extracts a zip for each changed component, archives and prunes the install folder and copies the
' new files in. CheckForNewFiles fills Doc, UpdatedFileList, BaseDistributionLocation and
' UpdateLocation, and ProcessDownloads reads them, so ProcessDownloads must run after it. On
' success a desktop shortcut is ensured and the main executable is launched; on failure the view
' switches to the message panel.
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Reflection
Imports System.Diagnostics
Imports System.Runtime.CompilerServices
Imports System.Windows.Threading
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Http
Imports System.Windows.Media.Imaging
Imports System.Net.Sockets
Imports System.IO.Compression
Imports System.Windows
Imports System.Web
Imports System.Xml
Imports System.Xml.Linq
Imports WindowsShortcutFactory
''' <summary>
''' Bound to the updater window; every notifying property stores through ChangePropertyValue and
''' then raises PropertyChanged itself, so bindings only refresh when a value really changes.
''' </summary>
Public Class MainWindowViewModel
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Private Class to track updated files until download
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class UpdatedFile
        ''' <summary>
        ''' FilePath is the component's folder relative to the install folder, empty for the root,
        ''' and FileName is the component name exactly as the manifest gives it.
        ''' </summary>
        Friend Sub New(ByVal FilePath As String, ByVal FileName As String)
            Me.FilePath = FilePath
            Me.FileName = FileName
        End Sub
        Friend FilePath As String
        Friend FileName As String
        ''' <summary>
        ''' Size is set to twice the manifest's Size value when the entry is created, and
        ''' BytesProcessed starts at 0.
        ''' </summary>
        Friend Size As Double
        Friend BytesProcessed As Double
    End Class
    ''' <summary>
    ''' Keyed by a fresh Guid for each changed component, so a name that appears twice in the
    ''' manifest produces two entries. CheckForNewFiles fills it and downloads from it, and
    ''' ProcessDownloads extracts each entry's zip.
    ''' </summary>
    Private UpdatedFileList As New Dictionary(Of Guid, UpdatedFile)
    ''' <summary>
    ''' Distribution subfolder of the install folder; it is wiped and recreated at the start of each
    ''' check and receives the manifest and the downloaded zips.
    ''' </summary>
    Private BaseDistributionLocation As String
    ''' <summary>
    ''' Updates subfolder of the install folder; zips are extracted here first and copied into the
    ''' install folder afterwards.
    ''' </summary>
    Private UpdateLocation As String
    ''' <summary>
    ''' Parsed manifest; ProcessDownloads uses its Component names to decide which installed files
    ''' to keep, so it must be set before that method runs.
    ''' </summary>
    Private Doc As XDocument = Nothing
    Private LogFileWriter As StreamWriter
    ''' <summary>
    ''' An empty host keeps the HTTP handler's default proxy, "bypass" sets the handler's proxy to
    ''' Nothing, and any other host is combined with ProxyPort; a port of 0 means no port was given.
    ''' </summary>
    Private ProxyHost As String = ""
    Private ProxyPort As Integer

    ''' <summary>
    ''' Creates the desktop shortcut to the main executable in the application base directory, but
    ''' only when no shortcut file with that name exists yet. A creation error is shown in a message
    ''' box and does not stop the launch that follows.
    ''' </summary>
    Private Shared Sub EnsureDesktopShortcut()
        Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim shortcutPath As String = Path.Combine(desktopPath, "Tortenix Xperios.lnk")
        Dim exePath As String = Path.Combine(AppContext.BaseDirectory, "Tortenix.exe")

        ' An existing shortcut with this name is left alone, even if its target differs.
        If Not File.Exists(shortcutPath) Then
            Try
                Dim shortcut = New WindowsShortcutFactory.WindowsShortcut() With {
                    .Path = exePath,
                    .Description = "Tortenix Xperios",
                    .WorkingDirectory = Path.GetDirectoryName(exePath)
                }
                shortcut.Save(shortcutPath)

            Catch ex As Exception
                MsgBox("Shortcut creation skipped: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Entry point for the update run. Config is loaded first so the proxy settings are in place
    ''' before any download, and the log writer is opened before the tasks start because both tasks
    ''' write to it.
    ''' </summary>
    Public Sub InitProcesses()
        ' Reads the proxy settings that DownloadFileAsync uses later.
        LoadConfig("Xperios")

        Dim DistributionTypeStr As String = "production"
        ' The string picks the log folder and is passed to CheckForNewFiles for logging;
        ' DownloadDistributionAsync reads DistributionType again to build its URL.
        If DistributionType = DistributionTypeEnum.Staging Then DistributionTypeStr = "staging"

        Dim LogFileFolderBase As String

        Try
            ' Staging runs log to a separate folder, so production and staging logs never mix.
            LogFileFolderBase = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Tortenix\" & If(DistributionTypeStr = "staging", "XperiosStaging", "Xperios") & "\Logs")
            Dim di As New DirectoryInfo(LogFileFolderBase)
            If Not di.Exists Then
                di.Create()
            Else
                Dim fl() As FileInfo = di.GetFiles
                ' Deletes logs created more than a day ago; for example, a log created 30 hours
                ' earlier is removed, and one created 20 hours earlier is kept.
                For Each fi As FileInfo In fl.Where(Function(x) x.CreationTime < Now.AddDays(-1))
                    fi.Delete()
                Next
            End If
            ' The file name carries a timestamp down to the second, so each run gets its own log.
            Dim LogFileName As String = Path.Combine(LogFileFolderBase, $"Xperios_{Now: yyMMddHHmmss}_Update.log")
            LogFileWriter = New StreamWriter(LogFileName)
            LogFileWriter.WriteLine(Now.ToString & " - " & "Starting (.Net Updater)")
        Catch ex As Exception
            ' If the folder or file cannot be created, the writer falls back to StreamWriter.Null,
            ' so later WriteLine calls are discarded instead of failing on Nothing.
            If LogFileWriter Is Nothing Then LogFileWriter = StreamWriter.Null
        End Try

        ' The splash loop runs on its own until ProcessCompleted becomes True; nothing awaits it.
        Task.Run(
            Async Function()
                Await SetSplashAsync()
            End Function)
        ' The update check runs on the thread pool so the window stays responsive while files are
        ' downloaded and copied.
        Task.Run(
           Async Function()
               Dim NewFilesProcessed As Boolean = Await CheckForNewFiles(DistributionTypeStr)
               ' The null-conditional call guards the close; ProcessDownloads and the
               ' runtime-check failure path may already have closed the writer.
               LogFileWriter?.Close()
               ' Invoke runs the lambda on the UI thread, so the shortcut and the process launch
               ' happen there. Because the lambda is async, Invoke returns its Task once the
               ' lambda first awaits, not once the launch finishes.
               Application.Current.Dispatcher.Invoke(
                   Async Function()
                       ' Only a full pass through ProcessDownloads yields True; every failure path
                       ' leaves ErrMsg set for the message panel.
                       If NewFilesProcessed Then
                           EnsureDesktopShortcut()
                           Await RunTortenixAsync()
                       Else
                           ' Switches the view from the progress stages to the message panel,
                           ' which shows the ErrMsg set by the failed step.
                           ShowMessage = True
                           ShowStages = False
                       End If
                   End Function)
           End Function)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Tells which of the two image slots is on screen. The splash loop loads the next image into
    ''' the hidden slot and then flips this flag.
    ''' </summary>
    Public Property IsAVisible As Boolean = True
    ''' <summary>
    ''' Raised after the main executable has been started, or after its start failed and the error
    ''' was shown.
    ''' </summary>
    Public Event UpdateComplete(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' A plain field with no change notification; CheckForNewFiles replaces it before setting
    ''' ErrMsg when the runtime is missing.
    ''' </summary>
    Public LinkUrl As String = "www.vendor.example/support"
    ''' <summary>
    ''' Set by CheckForNewFiles when a desktop runtime folder whose name starts with "8." is found.
    ''' </summary>
    Public DotNet8Installed As Boolean = False
    ''' <summary>
    ''' Raised on the UI thread with the visibility flag as it was before the toggle, so the handler
    ''' knows which slot was just refreshed.
    ''' </summary>
    Public Event RefreshImage(sender As Object, e As UpdateEventArgs)
    Private m_ShowMessage As Boolean = False
    ''' <summary>
    ''' Raises a notification only when ChangePropertyValue reports a change; the same pattern
    ''' repeats for each backed property below.
    ''' </summary>
    Public Property ShowMessage As Boolean
        Get
            Return m_ShowMessage
        End Get
        Set
            If ChangePropertyValue(m_ShowMessage, Value) Then
                RaisePropertyChanged("ShowMessage")
            End If
        End Set
    End Property

    Private m_ShowStages As Boolean = True
    Public Property ShowStages As Boolean
        Get
            Return m_ShowStages
        End Get
        Set
            If ChangePropertyValue(m_ShowStages, Value) Then
                RaisePropertyChanged("ShowStages")
            End If
        End Set
    End Property

    Private m_LinkText As String = "Click here for more information"
    Public Property LinkText As String
        Get
            Return m_LinkText
        End Get
        Set
            If ChangePropertyValue(m_LinkText, Value) Then
                RaisePropertyChanged("LinkText")
            End If
        End Set
    End Property

    Private m_ErrMsg As String
    Public Property ErrMsg As String
        Get
            Return m_ErrMsg
        End Get
        Set
            If ChangePropertyValue(m_ErrMsg, Value) Then
                RaisePropertyChanged("ErrMsg")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Ends the splash loop. In this class it is set to True only when the runtime check fails.
    ''' </summary>
    Public Property ProcessCompleted As Boolean = False


    Public Enum DistributionTypeEnum
        Production
        Staging
    End Enum

    Private m_DistributionType As DistributionTypeEnum
    Public Property DistributionType As DistributionTypeEnum
        Get
            Return m_DistributionType
        End Get
        Set
            If ChangePropertyValue(m_DistributionType, Value) Then
                RaisePropertyChanged("DistributionType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Derived from DistributionType, but the DistributionType setter does not raise a change for
    ''' this property.
    ''' </summary>
    Public ReadOnly Property DistributionTypeDsc As String
        Get
            If DistributionType = DistributionTypeEnum.Production Then
                Return "Please wait while the configuration is updated"
            Else
                Return "Please wait while the configuration is updated from Staging"
            End If

        End Get
    End Property

    Private m_Progress As Integer
    ''' <summary>
    ''' Driven by the splash loop, which adds 1 to it on every tick of about 1.5 seconds.
    ''' </summary>
    Public Property Progress As Integer
        Get
            Return m_Progress
        End Get
        Set
            ' Values above 100 wrap to 0; for example, setting 101 stores 0. The loop therefore
            ' counts 0 to 100 and starts again.
            If Value > 100 Then Value = 0
            If ChangePropertyValue(m_Progress, Value) Then
                RaisePropertyChanged("Progress")
                RaisePropertyChanged("ProgressString")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads the version of the assembly that is running, not the version of the main executable it
    ''' launches.
    ''' </summary>
    Public ReadOnly Property VersionNo As String
        Get
            Return "Version : " & Assembly.GetExecutingAssembly.GetName.Version.ToString
        End Get
    End Property
    Public Property InTestMode As Boolean = False
    Public Property InShowIDsMode As Boolean = False
    Public Property RunBackgroundThreads As Boolean = True
    Public Property InNoAdminMode As Boolean = False
    Public Property NewInstall As Boolean = False
    ''' <summary>
    ''' Appended after "Update " on the command line of the launched executable.
    ''' </summary>
    Public Property ParamArgs As String = ""

    ''' <summary>
    ''' The splash index cycles from 1 to this value, so ten index values exist, counting the
    ''' initial 0.
    ''' </summary>
    Private ReadOnly MaxSplashIdx As Integer = 9

    Private m_SplashIdx As Integer = 0
    ''' <summary>
    ''' SplashTitle and SplashText are computed from SplashIdx, so they are notified together with
    ''' it.
    ''' </summary>
    Public Property SplashIdx As Integer
        Get
            Return m_SplashIdx
        End Get
        Set
            If ChangePropertyValue(m_SplashIdx, Value) Then
                RaisePropertyChanged("SplashIdx") : RaisePropertyChanged("SplashTitle") : RaisePropertyChanged("SplashText")
            End If
        End Set
    End Property

    Private m_SplashImageA As System.Windows.Media.Imaging.BitmapImage
    ''' <summary>
    ''' A and B are the two image slots the window alternates between; each receives a frozen bitmap
    ''' from LoadImage.
    ''' </summary>
    Public Property SplashImageA As System.Windows.Media.Imaging.BitmapImage
        Get
            Return m_SplashImageA
        End Get
        Set
            If ChangePropertyValue(m_SplashImageA, Value) Then
                RaisePropertyChanged("SplashImageA")
            End If
        End Set
    End Property

    Private m_SplashImageB As System.Windows.Media.Imaging.BitmapImage
    Public Property SplashImageB As System.Windows.Media.Imaging.BitmapImage
        Get
            Return m_SplashImageB
        End Get
        Set
            If ChangePropertyValue(m_SplashImageB, Value) Then
                RaisePropertyChanged("SplashImageB")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Depends only on NewInstall, which is not a notifying property, so changing it later does not
    ''' refresh the title.
    ''' </summary>
    Public ReadOnly Property SplashTitle As String
        Get
            Dim RetVal As String
            If NewInstall Then
                RetVal = "Welcome to Xperios"
            Else
                RetVal = "Update"
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property SplashText As String
        Get
            Dim RetVal As String
            If NewInstall Then
                ' The index picks a text page in pairs: 1 and 2 give the first page, 3 and 4 the
                ' second, 5 and 6 the third, and 0 and 7 to 9 fall to Case Else; for example,
                ' SplashIdx 7 shows the last text.
                Select Case SplashIdx
                    Case 1, 2
                        RetVal = "Thank you for choosing Xperios. We hope you enjoy using the software." & vbCrLf & vbCrLf & "Check out the release notes for latest info" & vbCrLf & vbCrLf & "Please wait while we complete your configuration, this may take a few minutes"
                    Case 3, 4
                        RetVal = "Your new installation brings powerful AI integration across the platform — streamlining tasks, enhancing decision-making, and offering intelligent assistance where it matters most. From automated workflows to smart suggestions, Xperios now works harder and smarter to support your day-to-day operations."
                    Case 5, 6
                        RetVal = "Behind the scenes, Xperios is built on robust SaaS architecture, seamlessly connected to Microsoft Azure services. That means secure, scalable performance, real-time data access, and effortless updates — all delivered through a rich desktop interface designed for speed, clarity, and control"
                    Case Else
                        RetVal = "With enterprise-grade security, resilient infrastructure, and intelligent features woven throughout, Xperios is designed to be both robust and responsive — ready to support you every step of the way."
                End Select
            Else
                RetVal = "Thank you for choosing Xperios. We are just updating your installation. " & vbCrLf & vbCrLf & "Check out the release notes for more info"
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Scans the product's config file line by line, with no JSON parser, and reads only the proxy
    ''' host and port. A missing file leaves the proxy fields empty. Parse errors are reported in a
    ''' message box and end the scan.
    ''' </summary>
    Public Overridable Sub LoadConfig(ProductName As String)

        Dim App = System.Environment.SpecialFolder.LocalApplicationData
        Dim LocalAppDataDir = Environment.GetFolderPath(App)
        ' ProductName is placed between the fixed prefix and ".Json", and the file is looked for
        ' in the folder of the running assembly.
        Dim ConfigurationFileName = GetExecutingFolder() & String.Format("\Tortenix.{0}.Json", ProductName)

        Dim ConfigFileDetails = New FileInfo(ConfigurationFileName)

        If ConfigFileDetails.Exists Then
            Dim cfg = File.ReadAllText(ConfigFileDetails.FullName)

            Try
                ' Splits the file into lines; each line is then tested on its own, so the two keys
                ' must start their own lines.
                Dim FileData() As String = cfg.Split(vbCrLf)
                Dim CommentFlag As Boolean = False

                For Each FileLine In FileData
                    ' Lowercases, trims and strips quotes; for example, "ProxyHost":
                    ' "Proxy.Local", becomes proxyhost: proxy.local, so the host value itself ends
                    ' up lowercased.
                    Dim ReadLine As String = FileLine.ToLower.Trim.Replace("""", "")
                    If ReadLine.StartsWith("/*") Then
                        CommentFlag = True
                    ElseIf ReadLine.StartsWith("*/") Then
                        CommentFlag = False
                    ElseIf Not CommentFlag Then
                        If ReadLine.StartsWith("proxyhost") Then
                            ' Takes the text between the first and second colons and drops commas;
                            ' a line that starts with proxyhost but has no colon throws, which
                            ' lands in the Catch below and ends the scan.
                            Me.ProxyHost = ReadLine.Split(":")(1).Trim.Replace(",", "")
                        End If
                        If ReadLine.StartsWith("proxyport") Then
                            Dim ReadPortStr As String = ReadLine.Split(":")(1).Trim.Replace(",", "")
                            If Not ReadPortStr = "" Then
                                ' A port that does not parse leaves ProxyPort at 0.
                                Integer.TryParse(ReadPortStr, Me.ProxyPort)
                            End If
                        End If
                    End If
                Next

                ' Validates only when some proxy value was given; with both values empty, the
                ' handler's default proxy is used.
                If Not Me.ProxyHost = "" OrElse Not Me.ProxyPort = 0 Then
                    ' Rejects a host with a scheme prefix, and rejects a missing port unless the
                    ' host is "bypass". For example, host proxy.local with port 0 is cleared,
                    ' while bypass with port 0 is kept.
                    If Me.ProxyHost.StartsWith("http://") OrElse Me.ProxyHost.StartsWith("https://") OrElse (Me.ProxyPort = 0 And Not Me.ProxyHost = "bypass") Then
                        MessageBox.Show("Invalid Proxy details Specified - " & Me.ProxyHost, $"Tortenix {ProductName} - Get Proxy Details")
                        Me.ProxyHost = ""
                        Me.ProxyPort = 0
                    End If
                End If
            Catch ex As Exception
                ' Any exception during the scan ends up here, including the missing-colon case
                ' above.
                MessageBox.Show("Invalid Data Folder Directory Specified - " & ex.Message, $"Tortenix {ProductName} - Get Data Folder")

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Cuts the assembly path at its last backslash with no trailing separator; for example,
    ''' C:\App\Updater.dll gives C:\App. Every path built from it adds its own backslash.
    ''' </summary>
    Private Shared Function GetExecutingFolder() As String
        Dim pth As String = Assembly.GetExecutingAssembly.Location
        pth = pth.Substring(0, pth.LastIndexOf("\"))
        Return pth
    End Function
#End Region

#Region "Model Functions"

    ''' <summary>
    ''' Installs the extracted update. It extracts each zip into Updates, archives the current dll,
    ''' exe and json files, deletes installed files the manifest does not list, swaps in the new
    ''' manifest, copies the new files over the old ones, then clears the temporary folders. It
    ''' returns False only when extraction or archiving fails; errors in the later steps are logged
    ''' and the method still returns True.
    ''' </summary>
    Private Function ProcessDownloads() As Boolean
        Dim ExecutingFolder = GetExecutingFolder()
        Dim ArchiveFolder As String = ExecutingFolder & "\Archive"

        Try

            For Each fi In UpdatedFileList.Values
                ' The zip name is the component name with its extension replaced; for example,
                ' component Foo.Bar.dll in folder de maps to de\Foo.Bar.zip under Distribution.
                Dim FileName As String = Path.GetFileNameWithoutExtension(fi.FileName) & ".zip"
                If fi.FilePath <> "" Then FileName = Path.Combine(fi.FilePath, FileName)
                Dim DownloadFile As New FileInfo(Path.Combine(BaseDistributionLocation, FileName))
                ' A missing zip is logged and skipped; it does not fail the run.
                If DownloadFile.Exists Then
                    Dim DestPath As String = UpdateLocation
                    If fi.FilePath <> "" Then DestPath = Path.Combine(UpdateLocation, fi.FilePath)
                    Dim DestDirInfo As New DirectoryInfo(DestPath)
                    If Not DestDirInfo.Exists Then DestDirInfo.Create()
                    Dim DestFile As New FileInfo(Path.Combine(DestDirInfo.FullName, fi.FileName))
                    ' The existing file is deleted first because this ExtractToDirectory overload
                    ' throws when a file it would write already exists.
                    If DestFile.Exists Then DestFile.Delete()
                    ZipFile.ExtractToDirectory(DownloadFile.FullName, DestPath)
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Extracted " & DownloadFile.FullName & " to " & DestPath)
                Else
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Extract failed " & DownloadFile.FullName)
                End If
            Next
        Catch ex As Exception
            ' Extraction failures stop the method before the install folder is changed at all.
            ErrMsg = ex.Message
            Return False
        End Try

        ' Move current items to archive folder

        Dim ProcessDi As New DirectoryInfo(ExecutingFolder)
        ' Leftover .old files are removed first, because the MoveTo renames below throw if their
        ' .old target already exists. A file that cannot be deleted is silently left in place.
        Dim ProcessFiles() As FileInfo = ProcessDi.GetFiles("*.old")
        For Each file As FileInfo In ProcessFiles
            Try
                file.Delete()
            Catch ex As Exception
            End Try
        Next

        Dim di As New DirectoryInfo(ExecutingFolder)
        Dim ArchiveDi As New DirectoryInfo(ArchiveFolder)
        Try
            If ArchiveDi.Exists Then
                ' The archive is rebuilt on every run, so it holds only the files from just before
                ' the latest update.
                ArchiveDi.Delete(True)

            End If

            ArchiveDi.Create()
            LogFileWriter.WriteLine(Now.ToString & " - " & "Archive Folder Created")

            Dim fis() As FileInfo = di.GetFiles("*.dll")
            For Each fi In fis
                ' Files are copied, not moved, so the install folder keeps working copies until
                ' they are replaced below.
                fi.CopyTo(ArchiveFolder & "\" & fi.Name, True)
            Next
            Dim fes() As FileInfo = di.GetFiles("*.exe")
            For Each fi In fes
                fi.CopyTo(ArchiveFolder & "\" & fi.Name, True)
            Next
            Dim fjs() As FileInfo = di.GetFiles("*.json")
            For Each fi In fjs
                fi.CopyTo(ArchiveFolder & "\" & fi.Name, True)
            Next
            LogFileWriter.WriteLine(Now.ToString & " - " & "Existing Files Archived")

        Catch ex As Exception
            ErrMsg = "Create Archive " & ex.Message
            Return False
        End Try

        ' A deferred query over the downloaded manifest, evaluated again for each file; names are
        ' compared case-sensitively, with the extension included.
        Dim AllComponents = From c In Doc.Descendants("Component") Select c
        For Each fi In di.GetFiles("*.dll")
            Try
                ' An installed file that no manifest Component names is deleted; for example,
                ' Old.dll absent from the manifest goes. A component without a Name element
                ' throws, and the error is logged for that file only.
                If Not AllComponents.Where(Function(x) x.Element("Name").Value = fi.Name).Any Then
                    fi.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " remove error - " & ex.Message)
            End Try
        Next
        ' Check for invalid exe files
        For Each fi In di.GetFiles("*.exe")
            Try
                ' Executables are pruned by the same rule; a file that is in use fails to delete,
                ' is logged, and the loop moves on.
                If Not AllComponents.Where(Function(x) x.Element("Name").Value = fi.Name).Any Then
                    fi.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " remove error - " & ex.Message)
            End Try
        Next
        ' Check for invalid exe.config files
        For Each fi In di.GetFiles("*.exe.config")
            Try
                ' The *.exe.config pattern is checked separately from *.exe, so config files are
                ' pruned by the same rule.
                If Not AllComponents.Where(Function(x) x.Element("Name").Value = fi.Name).Any Then
                    fi.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " remove error - " & ex.Message)
            End Try
        Next
        ' Check for invalid json files
        For Each fi In di.GetFiles("*.json")
            Try
                If Not AllComponents.Where(Function(x) x.Element("Name").Value = fi.Name).Any Then
                    fi.Delete()
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & fi.Name & " remove error - " & ex.Message)
            End Try
        Next

        ' Remove old folders

        Dim fos As DirectoryInfo = Nothing

        ' The x64 and x86 folders are removed wholesale along with their contents.
        fos = New DirectoryInfo(ExecutingFolder & "\x64")
        Try
            If fos.Exists Then
                fos.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & fos.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & fos.Name & " remove error - " & ex.Message)
        End Try

        fos = New DirectoryInfo(ExecutingFolder & "\x86")
        Try
            If fos.Exists Then
                fos.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & fos.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & fos.Name & " remove error - " & ex.Message)
        End Try

        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Manifest to installation from " & BaseDistributionLocation)

        ' The current manifest is renamed to .old before the new one is copied in; the .old copy
        ' is deleted in the final sweep.
        Dim ManifestFile As New FileInfo(ExecutingFolder & "\Manifest.xml")
        Try
            If ManifestFile.Exists Then
                ManifestFile.MoveTo(ExecutingFolder & "\Manifest.old")
                LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\Manifest.xml renamed to old")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy DLL's Failed for Manifest.xml " & ex.Message)
        End Try

        Try
            Dim DistributionFile As New FileInfo(BaseDistributionLocation & "\Manifest.xml")
            ' Overwrites, so the installed manifest ends up as the one this run compared against.
            DistributionFile.CopyTo(ExecutingFolder & "\Manifest.xml", True)
            LogFileWriter.WriteLine(Now.ToString & " - " & "Manifest.xml moved to " & ExecutingFolder & "\Manifest.xml")

        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy DLL's Failed for Manifest.xml " & ex.Message)
        End Try

        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy updated files to installation")
        ' From here on di points at Updates, the source for every copy that follows.
        di = New DirectoryInfo(UpdateLocation)

        Dim ExistingDllFile As FileInfo
        Dim fe As FileInfo
        Try
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy dll updated files to installation from " & ExecutingFolder)
            Dim fis = di.GetFiles("*.dll")
            For Each fi In fis
                ExistingDllFile = New FileInfo(ExecutingFolder & "\" & fi.Name)
                Try
                    If ExistingDllFile.Exists Then
                        ' Moving the installed file aside frees its name, so the copy below can
                        ' write to the original name; a failed rename is logged and the copy is
                        ' still attempted.
                        ExistingDllFile.MoveTo(ExecutingFolder & "\" & fi.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & fi.Name & " renamed to old")
                    End If
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Copy DLL's Failed for " & fi.Name & " " & ex.Message)
                End Try
                Try
                    ' Copies with overwrite, so it can still succeed after a failed rename
                    ' whenever the target is writable.
                    fi.CopyTo(ExecutingFolder & "\" & fi.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.FullName & " moved to " & ExecutingFolder & "\" & fi.Name)
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Error " & fi.FullName & " moving to " & ExecutingFolder & "\" & fi.Name & " " & ex.Message)
                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy DLL's Failed for " & Assembly.GetExecutingAssembly.FullName)
        End Try

        di = New DirectoryInfo(UpdateLocation)
        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy config updated files to installation from " & ExecutingFolder)
        Try

            Dim cfis = di.GetFiles("*.exe.config")
            For Each fi In cfis
                fe = New FileInfo(ExecutingFolder & "\" & fi.Name)
                Try

                    If fe.Exists Then
                        fe.MoveTo(ExecutingFolder & "\" & fi.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & fi.Name & " renamed to old")
                    End If
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Copy exe's Failed for " & fi.Name & " " & ex.Message)
                End Try
                Try
                    fi.CopyTo(ExecutingFolder & "\" & fi.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.FullName & " moved to " & ExecutingFolder & "\" & fi.Name)
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Copy exe's Failed for " & fi.Name & " " & ex.Message)
                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy exe.config's Failed for " & Assembly.GetExecutingAssembly.FullName)
        End Try

        di = New DirectoryInfo(UpdateLocation)
        Dim fj As FileInfo
        Try

            Dim cfjs = di.GetFiles("*.json")
            For Each fi In cfjs
                fj = New FileInfo(ExecutingFolder & "\" & fi.Name)
                Try

                    If fj.Exists Then
                        fj.MoveTo(ExecutingFolder & "\" & fi.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & fi.Name & " renamed to old")
                    End If
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Json's Failed for " & fi.Name & " " & ex.Message)
                End Try
                Try
                    fi.CopyTo(ExecutingFolder & "\" & fi.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.FullName & " moved to " & ExecutingFolder & "\" & fi.Name)
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Json's Failed for " & fi.Name & " " & ex.Message)
                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy json's Failed for " & Assembly.GetExecutingAssembly.FullName)
        End Try

        Dim fbe As FileInfo
        Dim fab As FileInfo
        Try
            Dim fxs() As FileInfo = di.GetFiles("*.exe")
            For Each fi In fxs
                Dim FileName = fi.Name
                Try
                    ' Unlike the dll block, this block deletes a stale .old first, because here
                    ' the rename and the copy share one Try and a failed rename would also skip
                    ' the copy.
                    fbe = New FileInfo(ExecutingFolder & "\" & fi.Name & ".old")
                    If fbe.Exists Then
                        fbe.Delete()
                    End If
                    fab = New FileInfo(ExecutingFolder & "\" & fi.Name)
                    If fab.Exists Then
                        fab.MoveTo(ExecutingFolder & "\" & fi.Name & ".old")
                        LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & fi.Name & " renamed to old")
                    End If
                    fi.CopyTo(ExecutingFolder & "\" & fi.Name, True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & fi.FullName & " moved to " & ExecutingFolder & "\" & fi.Name)
                Catch ex As Exception
                    LogFileWriter.WriteLine(Now.ToString & " - " & "Copy exe's Failed for " & fi.Name & " " & ex.Message)

                End Try
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy EXE's Failed for " & Assembly.GetExecutingAssembly.FullName)
        End Try


        Try
            ' Copy New Resource files
            Dim diUpdate As New DirectoryInfo(UpdateLocation)
            ' Each top-level subfolder of Updates is mirrored into the install folder, but only
            ' the dll files directly inside it are copied; for example, Updates\de\X.resources.dll
            ' goes to de\X.resources.dll.
            Dim UpdateResourceDirInfo() As DirectoryInfo = diUpdate.GetDirectories
            For Each fii In UpdateResourceDirInfo

                Dim DestPath = Path.Combine(ExecutingFolder, fii.Name)
                Dim diDestPath = New DirectoryInfo(DestPath)
                If Not diDestPath.Exists Then diDestPath.Create()

                For Each fi In fii.GetFiles("*.dll")
                    Dim bm = New FileInfo(DestPath & "\" & fi.Name)
                    Try
                        Dim fd = New FileInfo(DestPath & "\" & fi.Name & ".old")
                        If fd.Exists Then fd.Delete()
                        If bm.Exists Then
                            bm.MoveTo(DestPath & "\" & fi.Name & ".old")
                            LogFileWriter.WriteLine(Now.ToString & " - " & ExecutingFolder & "\" & fi.Name & " renamed to old")
                        End If
                    Catch ex As Exception
                        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Resources Failed for " & fi.Name & " " & ex.Message)
                    End Try
                    Try
                        fi.CopyTo(DestPath & "\" & fi.Name, True)
                        LogFileWriter.WriteLine(Now.ToString & " - " & fi.FullName & " moved to " & ExecutingFolder & "\" & fi.Name)
                    Catch ex As Exception
                        LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Resources Failed for " & fi.Name & " " & ex.Message)
                    End Try
                Next
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Resource DLL's Failed for " & Assembly.GetExecutingAssembly.FullName)
        End Try

        Try

            Dim diUpdate As New DirectoryInfo(UpdateLocation)
            Dim UpdateResourceDirInfo() As DirectoryInfo = diUpdate.GetDirectories
            For Each fii In UpdateResourceDirInfo

                ' The runtimes folder gets special handling: a fixed chain of folders is created,
                ' and only the five named native and library files are copied, each only when
                ' present.
                Select Case (fii.Name.ToLower)
                    Case "runtimes"
                        Dim di1 = New DirectoryInfo(ExecutingFolder & "\runtimes")
                        If Not di1.Exists Then
                            di1.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & di1.FullName & " Created")
                        End If
                        di1 = New DirectoryInfo(ExecutingFolder & "\runtimes\win")
                        If Not di1.Exists Then
                            di1.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & di1.FullName & " Created")
                        End If
                        di1 = New DirectoryInfo(ExecutingFolder & "\runtimes\win\lib")
                        If Not di1.Exists Then
                            di1.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & di1.FullName & " Created")
                        End If
                        di1 = New DirectoryInfo(ExecutingFolder & "\runtimes\win\lib\net8.0")
                        If Not di1.Exists Then
                            di1.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & di1.FullName & " Created")
                        End If
                        di1 = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x64")
                        If Not di1.Exists Then
                            di1.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & di1.FullName & " Created")
                        End If
                        di1 = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x64\native")
                        If Not di1.Exists Then
                            di1.Create()
                            LogFileWriter.WriteLine(Now.ToString & " - " & di1.FullName & " Created")
                        End If
                        ' Each of these files is copied over its target directly, with no rename
                        ' to .old.
                        Dim fd As FileInfo
                        ' Copy special runtime folder
                        fd = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\e_sqlite3.dll")
                        If fd.Exists Then
                            fd.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\e_sqlite3.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & fd.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x64\native\e_sqlite3.dll")

                        End If
                        fd = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\WebView2Loader.dll")
                        If fd.Exists Then
                            fd.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\WebView2Loader.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & fd.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x64\native\WebView2Loader.dll")

                        End If
                        fd = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\msalruntime.dll")
                        If fd.Exists Then
                            fd.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\msalruntime.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & fd.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x64\native\msalruntime.dll")

                        End If
                        fd = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\libSkiaSharp.dll")
                        If fd.Exists Then
                            fd.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\libSkiaSharp.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & fd.FullName & " Copied to " & ExecutingFolder & "\runtimes\win-x64\native\libSkiaSharp.dll")

                        End If
                        fd = New FileInfo(UpdateLocation & "\runtimes\win\lib\net8.0\Microsoft.Win32.SystemEvents.dll")
                        If fd.Exists Then
                            fd.CopyTo(ExecutingFolder & "\runtimes\win\lib\net8.0\Microsoft.Win32.SystemEvents.dll", True)
                            LogFileWriter.WriteLine(Now.ToString & " - " & fd.FullName & " Copied to " & ExecutingFolder & "\runtimes\win\lib\net8.0\Microsoft.Win32.SystemEvents.dll")

                        End If

                End Select
            Next
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & "Copy Runtime Failed for " & Assembly.GetExecutingAssembly.FullName)

        End Try

        ' Removes every runtimes subfolder except win-x64 and win, ignoring case; for example,
        ' runtimes\win-arm64 is deleted.
        Dim di22 = New DirectoryInfo(ExecutingFolder & "\runtimes")
        For Each d In di22.GetDirectories()
            Try
                If Not d.Name.Equals("win-x64", StringComparison.CurrentCultureIgnoreCase) AndAlso d.Name.ToLower <> "win" Then
                    d.Delete(True)
                    LogFileWriter.WriteLine(Now.ToString & " - " & d.Name & " removed")
                End If
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & d.Name & " remove error - " & ex.Message)

            End Try
        Next

        Dim ClearOldResColDirInfo = New DirectoryInfo(ExecutingFolder)
        LogFileWriter.WriteLine(Now.ToString & " - " & "Deleting Old Files from " & ClearOldResColDirInfo.FullName)
        ' Final sweep of .old files. Any that are still in use fail, are logged, and are removed
        ' by the first sweep of the next run.
        Dim ClearOldExeios() As FileInfo = ClearOldResColDirInfo.GetFiles("*.old")
        For Each file As FileInfo In ClearOldExeios
            Try
                LogFileWriter.WriteLine(Now.ToString & " - " & "Deleting " & file.FullName)
                file.Delete()
            Catch ex As Exception
                LogFileWriter.WriteLine(Now.ToString & " - " & "Deleting Failed - " & file.FullName & " - " & ex.Message)
            End Try
        Next

        ' Clear out the update termp area

        Dim DistDir = New DirectoryInfo(ExecutingFolder & "\Distribution")
        Try
            ' Distribution and Updates are temporary; both are deleted now that their contents are
            ' installed.
            If DistDir.Exists Then
                DistDir.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & DistDir.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & DistDir.Name & " remove error - " & ex.Message)
        End Try

        Dim UpdateDir = New DirectoryInfo(ExecutingFolder & "\Updates")
        Try
            If UpdateDir.Exists Then
                UpdateDir.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & UpdateDir.Name & " removed")
            End If
        Catch ex As Exception
            LogFileWriter.WriteLine(Now.ToString & " - " & UpdateDir.Name & " remove error - " & ex.Message)
        End Try

        LogFileWriter.WriteLine(Now.ToString & " - " & "Updated Completed")
        ' Closes the log here; the caller closes it again after this method returns.
        LogFileWriter.Close()
        ' True means the run reached the end, even if some individual copies were logged as
        ' failed.
        Return True

    End Function
    ''' <summary>
    ''' Copies a directory tree by recreating the target subfolder empty, copying its files with
    ''' overwrite, then recursing into each child folder with the new subfolder as the base.
    ''' </summary>
    Private Shared Sub CopyDirContents(ByVal InstalledLocation As String, ByVal SourceDirInfo As DirectoryInfo)
        Dim DestDir As New DirectoryInfo(InstalledLocation & "\" & SourceDirInfo.Name.ToLower)
        ' Deleting first means files in the target that are absent from the source do not survive.
        If DestDir.Exists Then DestDir.Delete(True)
        DestDir.Create()
        For Each fi In SourceDirInfo.GetFiles
            fi.CopyTo(InstalledLocation & "\" & SourceDirInfo.Name & "\" & fi.Name, True)
        Next

        ' Each recursion appends the current folder name to the base path, so the nesting matches
        ' the source tree.
        For Each subDir In SourceDirInfo.GetDirectories
            DestDir = subDir
            CopyDirContents(InstalledLocation & "\" & SourceDirInfo.Name, DestDir)
        Next
    End Sub
    ''' <summary>
    ''' Builds the resource name from SplashIdx; for example, index 3 selects the embedded resource
    ''' ending in bot3.png. A missing resource throws, and since SetSplashAsync has no handler, that
    ''' ends the splash loop.
    ''' </summary>
    Private Function LoadImage() As BitmapImage
        Dim resourceName As String = $"Tortenix.Xperios.UpdaterX64.bot{SplashIdx}.png"

        Using stream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
            If stream Is Nothing Then
                Throw New FileNotFoundException($"Embedded resource '{resourceName}' not found.")
            End If

            Dim bitmap As New BitmapImage()
            bitmap.BeginInit()
            bitmap.StreamSource = stream
            ' With OnLoad, the whole stream is decoded during EndInit, so the stream can be
            ' disposed when Using ends without losing the image.
            bitmap.CacheOption = BitmapCacheOption.OnLoad
            bitmap.EndInit()
            bitmap.Freeze() ' Make it cross-thread safe

            Return bitmap
        End Using
    End Function

#End Region

#Region "Implements INotifyPropertyChanged"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Compares the stored value with the new one and writes through the ByRef store only on a
    ''' change. A store holding Nothing always counts as changed, so setting Nothing over Nothing
    ''' returns True. Callers in this class pass no PropertyName and raise their own notifications.
    ''' </summary>
    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, Optional PropertyName As String = "") As Boolean
        ' ***********************************************************************************************************************************
        '       
        '       This is the critical function that ensures that Object Orientated functionalty is achieved. This
        '       uses Generics and ensures that only when the value is different is the underlying value updated
        '       and the RaisePropertyChanged Event invoked.
        '
        ' ***********************************************************************************************************************************
        Dim Tpro As t
        Tpro = Value
        ' Uses Object.Equals, so value types compare by value; for example, m_Progress 5 set to 5
        ' returns False and no event is raised.
        If LocalStore Is Nothing OrElse Not Object.Equals(LocalStore, Tpro) Then
            LocalStore = Tpro
            If Not PropertyName = "" Then RaisePropertyChanged(PropertyName)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Raises the event on whatever thread calls it, including the background tasks.
    ''' </summary>
    Public Sub RaisePropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

#End Region

#Region "Utilities"

    ''' <summary>
    ''' Starts the main executable from the install folder through the shell and waits for it to go
    ''' idle on a pool thread, so the UI thread stays free. UpdateComplete is raised whether or not
    ''' the start succeeded.
    ''' </summary>
    Private Async Function RunTortenixAsync() As Task
        Dim ExecutingFolder = GetExecutingFolder()
        Dim ShellProc As Process
        Dim ShellInfo As New ProcessStartInfo()

        Try
            ShellInfo.FileName = ExecutingFolder & "\tortenix.exe"
            ' With ParamArgs empty, the arguments are just "Update " with a trailing space.
            ShellInfo.Arguments = "Update " & ParamArgs
            ShellInfo.WindowStyle = ProcessWindowStyle.Normal
            ShellInfo.UseShellExecute = True
            ShellInfo.WorkingDirectory = ExecutingFolder
            ShellProc = Process.Start(ShellInfo)
            ' WaitForInputIdle throws for a process that has no message loop; that exception, like
            ' a failed start, is caught and shown below.
            Await Task.Run(Sub() ShellProc.WaitForInputIdle())


        Catch ex As Exception
            MsgBox(ex.Message & " - " & ShellInfo.FileName)
        End Try

        ' Raised after the Try, so listeners get it after both success and failure.
        RaiseEvent UpdateComplete(Me, New EventArgs)
    End Function
#End Region

#Region "Download Functions"
    ''' <summary>
    ''' Returns True only when ProcessDownloads completes. A missing runtime, a failed manifest
    ''' download or parse, any failed zip download, or an exception returns False with ErrMsg set.
    ''' </summary>
    Private Async Function CheckForNewFiles(ByVal DistributionTypeStr As String) As Task(Of Boolean)
        Dim ExecutingFolder As String

        Try
            ' Looks for the runtime under DOTNET_ROOT, falling back to the dotnet folder under
            ' Program Files.
            Dim dotnetRootPath As String = Environment.GetEnvironmentVariable("DOTNET_ROOT")
            If String.IsNullOrEmpty(dotnetRootPath) Then

                dotnetRootPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "dotnet")
            End If

            Dim sharedFrameworkPath As String = Path.Combine(dotnetRootPath, "shared", "Microsoft.WindowsDesktop.App")
            If Directory.Exists(sharedFrameworkPath) Then
                For Each versionDir In Directory.GetDirectories(sharedFrameworkPath)
                    ' The version folder name must start with "8."; for example, a folder named
                    ' 8.0.3 under Microsoft.WindowsDesktop.App counts as installed.
                    If versionDir > "8." AndAlso Path.GetFileName(versionDir).StartsWith("8.") Then
                        DotNet8Installed = True
                        Exit For
                    End If
                Next
            End If
            ' Without the runtime, the run stops before any download; ProcessCompleted stops the
            ' splash loop and ErrMsg is shown with the replaced link.
            If Not DotNet8Installed Then
                LogFileWriter.WriteLine(Now.ToString & " - " & "DotNet 8 Not Found")
                LogFileWriter.Close()
                LinkUrl = "https://vendor.example/system-requirements"
                ErrMsg = "As detailed in previous communications, Xperios now requires Microsoft DotNet Desktop Runtime 8.0.3 or later." & vbCrLf & vbCrLf & "This will require you to install Microsoft Dotnet Desktop Runtime 8.0.3 or later on your PC. For details on how to install this please follow the link below" & vbCrLf & vbCrLf & "Xperios will continue to run for a few days but this may cause compatability issues and errors.  Please arrange for this to be installed ASAP"
                ProcessCompleted = True
                Return False
            End If

            ExecutingFolder = GetExecutingFolder()
            LogFileWriter.WriteLine(Now.ToString & " - " & "Distribution Type is " & DistributionTypeStr)

            BaseDistributionLocation = ExecutingFolder & "\Distribution"
            LogFileWriter.WriteLine(Now.ToString & " - " & "Distribution Folder is " & BaseDistributionLocation)

            ' Wiping Distribution ensures no zip from an earlier run can be extracted by
            ' ProcessDownloads.
            Dim di As New DirectoryInfo(BaseDistributionLocation)
            If di.Exists Then
                di.Delete(True)
                LogFileWriter.WriteLine(Now.ToString & " - " & "Deleted Distribution Folder")
            End If
            di.Create()

            Try
                ' The manifest is downloaded into Distribution and parsed into Doc before any
                ' version compare; a failure keeps ErrMsg from the download or the parse.
                If Not Await DownloadDistributionAsync("Manifest.xml") Then Return False

                Dim DocumentStr = File.ReadAllText(BaseDistributionLocation & "\" & "Manifest.xml")
                Doc = XDocument.Parse(DocumentStr)
            Catch ex As Exception
                ErrMsg = ex.Message
                Return False
            End Try
            LogFileWriter.WriteLine(Now.ToString & " - " & "Manifest Downloaded")

            ' Counts successful zip downloads. Every path through the loop body ends in a Return,
            ' so the body runs once.
            Dim i = 0
            Do
                Dim CurrentMajorVersion As Integer = 0
                Dim CurrentMinorVersion As Integer = 0
                Dim CurrentBuildVersion As Integer = 0
                Dim CurrentRevision As Integer = 0

                Dim WebMajorVersion As Integer = 0
                Dim WebMinorVersion As Integer = 0
                Dim WebBuildVersion As Integer = 0
                Dim WebRevision As Integer = 0

                Dim FolderName As String
                Dim FolderPath As String
                Dim FileName As String
                Dim FileInfo As FileInfo
                Dim CancelDownload As Boolean
                Dim OneToUpdate As Boolean
                Dim FileChanged As Boolean

                ' Updates is recreated empty, so extraction always starts from a clean folder.
                UpdateLocation = ExecutingFolder & "\Updates"
                di = New DirectoryInfo(UpdateLocation)
                If di.Exists Then di.Delete(True)
                di.Create()

                ' Every Component element in the manifest, in document order, is compared with the
                ' installed copy.
                Dim AllComponents = From c In Doc.Descendants("Component") Select c
                OneToUpdate = False


                Dim ExistingVersionTortenixExeConfig = 0
                Dim ExistingMajorVersionTortenixExeConfig = 0
                Dim ExistingMinorVersionTortenixExeConfig = 0
                Dim ExistingBuildVersionTortenixExeConfig = 0

                Dim ExistingVersionTortenixExe = 0
                Dim ExistingMajorVersionTortenixExe = 0
                Dim ExistingMinorVersionTortenixExe = 0
                Dim ExistingBuildVersionTortenixExe = 0

                Dim x = 0
                Dim ct = 0 : Dim cta = 0 : Dim ctb = 0 : Dim ctc = 0

                For Each fi In AllComponents
                    x += 1

                    CancelDownload = False
                    FileChanged = False
                    FileName = fi.Element("Name").Value
                    ' Names in these empty cases are never compared or downloaded, so the
                    ' executable launched at the end and the updater's own executables and runtime
                    ' json files are left as they are.
                    Select Case FileName
                        Case "Tortenix.exe"
                        Case "Tortenix.runtimeconfig.json"
                        Case "Tortenix.Xperios.Updater.exe"
                        Case "Tortenix.Xperios.Updater.runtimeconfig.json"
                        Case "Tortenix.Xperios.Updater.deps.json"
                        Case "Tortenix.Xperios.UpdaterX64.exe"
                            ' Skip
                        Case "Tortenix.Xperios.UpdaterX64.runtimeconfig.json"
                        Case "Tortenix.Xperios.UpdaterX64.deps.json"
                        Case Else

                            ' Reads the manifest version parts with XElement conversions; a
                            ' missing element throws, and the outer Catch ends the run with ErrMsg
                            ' set.
                            WebMajorVersion = CInt(fi.Element("MajorVersion")) : WebMinorVersion = CInt(fi.Element("MinorVersion")) : WebBuildVersion = CInt(fi.Element("Build")) : WebRevision = CInt(fi.Element("Revision"))
                            Dim ss As Integer = CInt(fi.Element("Size"))
                            ' A missing FilePath element means the component lives directly in the
                            ' install folder.
                            FolderName = If(fi.Element("FilePath"), "")
                            FolderPath = ExecutingFolder & "\" & FileName
                            If FolderName <> "" Then FolderPath = ExecutingFolder & "\" & FolderName & "\" & FileName
                            FileInfo = New FileInfo(FolderPath)
                            ' When the installed file exists, its current version comes from its
                            ' file version resource; a failed read leaves 0.0.0.0.
                            If FileInfo.Exists Then
                                CurrentMajorVersion = 0 : CurrentMinorVersion = 0 : CurrentBuildVersion = 0 : CurrentRevision = 0
                                Select Case FileName.ToLower
                                    Case "tortenix.exe.config"
                                        CurrentMajorVersion = ExistingVersionTortenixExeConfig
                                        CurrentMinorVersion = ExistingMajorVersionTortenixExeConfig
                                        CurrentBuildVersion = ExistingMinorVersionTortenixExeConfig
                                        CurrentRevision = ExistingBuildVersionTortenixExeConfig
                                    Case Else
                                        Try
                                            Dim fxx = System.Diagnostics.FileVersionInfo.GetVersionInfo(FileInfo.FullName)
                                            CurrentMajorVersion = fxx.FileMajorPart
                                            CurrentMinorVersion = fxx.FileMinorPart
                                            CurrentBuildVersion = fxx.FileBuildPart
                                            CurrentRevision = fxx.FilePrivatePart
                                        Catch ex As Exception
                                        End Try
                                        If FileName = "Tortenix.exe" Then
                                            ExistingVersionTortenixExe = CurrentMajorVersion
                                            ExistingMajorVersionTortenixExe = CurrentMinorVersion
                                            ExistingMinorVersionTortenixExe = CurrentBuildVersion
                                            ExistingBuildVersionTortenixExe = CurrentRevision
                                        End If

                                End Select

                                LogFileWriter.WriteLine(Now.ToString & " - " & String.Format("{0} {1}.{2}.{3}.{4} Current Version {5}.{6}.{7}.{8}", FileName, WebMajorVersion, WebMinorVersion, WebBuildVersion, WebRevision, CurrentMajorVersion, CurrentMinorVersion, CurrentBuildVersion, CurrentRevision))
                            Else
                                CurrentMajorVersion = -1 : CurrentMinorVersion = -1 : CurrentBuildVersion = -1 : CurrentRevision = -1
                                LogFileWriter.WriteLine(Now.ToString & " - " & String.Format("{0} {1}.{2}.{3}.{4} Current Version does not exist", FileName, WebMajorVersion, WebMinorVersion, WebBuildVersion, WebRevision))
                            End If
                            If WebMajorVersion = 0 Or WebMajorVersion > CurrentMajorVersion Or (WebMajorVersion = CurrentMajorVersion And WebMinorVersion > CurrentMinorVersion) Or (WebMajorVersion = CurrentMajorVersion And WebMinorVersion = CurrentMinorVersion And WebBuildVersion > CurrentBuildVersion) Or (WebMajorVersion = CurrentMajorVersion And WebMinorVersion = CurrentMinorVersion And WebBuildVersion = CurrentBuildVersion And WebRevision > CurrentRevision) Then
                                CancelDownload = False
                                FileChanged = True : OneToUpdate = True
                            End If
                            ' A changed component gets its Distribution subfolder created here,
                            ' because the download later writes into it and FileStream needs the
                            ' folder to exist.
                            If FileChanged Then
                                ctc += 1
                                Dim BaseAddPathTmp = BaseDistributionLocation
                                Dim DownloadFileInfo As FileInfo = Nothing
                                If FolderName = "" Then
                                    DownloadFileInfo = New FileInfo(String.Format("{0}/{1}", BaseDistributionLocation, FileName))
                                Else
                                    BaseAddPathTmp = Path.Combine(BaseDistributionLocation, FolderName)
                                    Dim tmpDi As New DirectoryInfo(BaseAddPathTmp)
                                    If Not tmpDi.Exists Then
                                        LogFileWriter.WriteLine(Now.ToString & " - " & "Creating " & BaseAddPathTmp)
                                        tmpDi.Create()
                                    End If
                                    DownloadFileInfo = New FileInfo(Path.Combine(tmpDi.FullName, FileName))
                                End If
                                Dim OriginalFileId = Guid.NewGuid
                                Dim OriginalFile As New UpdatedFile(FolderName, FileName)

                                ' A manifest Size of 1000, for example, is stored as 2000.
                                OriginalFile.Size = ss * 2
                                OriginalFile.BytesProcessed = 0
                                UpdatedFileList.Add(OriginalFileId, OriginalFile)
                                LogFileWriter.WriteLine(Now.ToString & " - " & "Added " & DownloadFileInfo.FullName & " to required download")

                            End If
                    End Select
                Next
                ' Notifies the byte-count bindings once the list of changed files is complete.
                RaisePropertyChanged("BytesProcessed") : RaisePropertyChanged("BytesToProcess")
                ' Downloads one zip per changed component; the first failure stops the run.
                For Each fc In UpdatedFileList

                    Dim DownloadFile As String = Path.GetFileNameWithoutExtension(fc.Value.FileName)
                    DownloadFile = DownloadFile & ".zip"
                    If Not fc.Value.FilePath = "" Then DownloadFile = Path.Combine(fc.Value.FilePath, DownloadFile)
                    If Await DownloadDistributionAsync(DownloadFile) Then
                        i += 1
                    Else
                        ' Replaces the detailed message from DownloadDistributionAsync with the
                        ' component's file name.
                        ErrMsg = "Failed to Download " & fc.Value.FileName
                        Return False
                    End If

                Next
                ' Runs even when nothing changed: the empty list skips extraction, but archiving,
                ' pruning and the manifest swap still happen, and True leads to the launch.
                Return ProcessDownloads()
            Loop While i > 0
        Catch ex As Exception
            ' Covers the runtime probe, the folder resets and the version reads; ErrMsg gets the
            ' exception text and the method returns False.
            Me.ErrMsg = ex.Message
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Downloads one relative path from the production or staging distribution into the same
    ''' relative path under Distribution. It returns False with a diagnostic ErrMsg on failure
    ''' instead of throwing.
    ''' </summary>
    Private Async Function DownloadDistributionAsync(ByVal DownloadFile As String) As Task(Of Boolean)
        Dim DistributionPath As String = "production"
        If DistributionType = DistributionTypeEnum.Staging Then DistributionPath = "staging"
        Try
            Try
                ' The distribution kind is part of the host path, so staging and production files
                ' come from separate locations.
                Dim URL As String = $"https://distribution.vendor.example/distribution{DistributionPath}x64/{DownloadFile}"
                ' For a component in a subfolder, the target folder was already created by
                ' CheckForNewFiles.
                Await DownloadFileAsync(URL, BaseDistributionLocation & "\" & DownloadFile)
                LogFileWriter.WriteLine(Now.ToString & " - " & "Download " & DownloadFile & " completed")

            Catch ex As Exception
                Dim EM = ex.Message
                ' The inner exception and the proxy setting are added to the message, because
                ' connection failures often come from the proxy configuration.
                If Not ex.InnerException Is Nothing Then EM &= vbCrLf & ex.InnerException.Message
                EM &= vbCrLf & vbCrLf & "Settings"
                If ProxyHost = "" Then
                    EM &= vbCrLf & "Proxy : Empty"
                Else
                    EM &= vbCrLf & "Proxy : " & ProxyHost & ":" & ProxyPort
                End If
                ErrMsg = $"Failed to Download file {DownloadFile} " & vbCrLf & EM
                Return False
            End Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Advances the splash about every 7.5 seconds. Each 1.5-second tick adds 1 to Progress, and a
    ''' new page shows whenever Progress is a multiple of 5, including the first pass at 0.
    ''' </summary>
    Private Async Function SetSplashAsync() As Task
        SplashIdx = 0

        While Not ProcessCompleted
            ' Progress wraps from 100 to 0, and both are multiples of 5, so the rhythm holds
            ' across the wrap.
            If Progress Mod 5 = 0 Then
                ' Wraps from MaxSplashIdx back to 1; the index is 0 only before the first tick.
                If SplashIdx >= MaxSplashIdx Then
                    SplashIdx = 1
                Else
                    SplashIdx += 1
                End If
                ' Loads into the slot that is not on screen, so the visible image never changes
                ' mid-decode.
                If IsAVisible Then
                    SplashImageB = LoadImage()
                Else
                    SplashImageA = LoadImage()
                End If

                ' The event is raised through the dispatcher so handlers can touch UI elements;
                ' the flag is flipped afterwards.
                Application.Current.Dispatcher.Invoke(Sub() RaiseEvent RefreshImage(Me, New UpdateEventArgs(IsAVisible)))
                IsAVisible = Not IsAVisible
            End If
            Await Task.Delay(1500)
            ' Progress only changes here, so the ProgressString notification follows the splash
            ' rhythm.
            Progress += 1
        End While

    End Function


    Public Overloads Async Function DownloadFileAsync(ByVal URL As String, ByVal FileName As String) As Task

        'For the updater, we need to bypass 
        Dim handler As New HttpClientHandler With {.UseDefaultCredentials = True}
        ' "bypass" sets the handler's proxy to Nothing; an empty host leaves the handler's default
        ' in place.
        If Me.ProxyHost = "bypass" Then
            handler.Proxy = Nothing
        ElseIf Me.ProxyHost <> "" Then
            Dim proxy = New WebProxy With {.Address = New Uri($"http://{Me.ProxyHost}:{Me.ProxyPort}")}
            handler.Proxy = proxy
        End If
        Using client As New HttpClient(handler)
            ' GetStreamAsync throws for a non-success status, and the exception reaches
            ' DownloadDistributionAsync; FileMode.Create overwrites any file already at the
            ' target.
            Using s = Await client.GetStreamAsync(URL)
                Using fs = New FileStream(FileName, FileMode.Create)
                    Await s.CopyToAsync(fs)
                End Using
            End Using
        End Using

    End Function

#End Region
End Class
