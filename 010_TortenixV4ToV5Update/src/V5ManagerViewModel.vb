' Updates a program folder from a cloud blob storage distribution and exposes progress and
' visibility flags for a bound view. StartValidationProcess checks whether the install folder
' exists. If it does not, CheckForNewFiles reads Manifest.xml from the container chosen by
' DistributionType, empties the Distribution and Updates folders, and queues one zip download per
' Component plus SQLite.zip through DownloadDistribution. Each download completion decrements a
' shared counter, and a completion that finds it at zero calls ProcessDownloads, which extracts
' the zips into Updates and copies their files into the install folder. ProcessCompleted and the
' UpdateComplete event mark the end, and StartValidationProcess polls ProcessCompleted before its
' database progress phase.
Imports System.ComponentModel
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Windows
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.IO.Compression
Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' Each property setter below raises its change notification only when the inherited
''' ChangePropertyValue returns True for the new value.
''' </summary>
Public Class V5ManagerViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' Set for the duration of MenuBarButtonCommandExecute so that MenuBarButtonCommandCanExecute
    ''' reports False while a menu command runs.
    ''' </summary>
    Private ExecutingCommand As Boolean = False
    ''' <summary>
    ''' Number of downloads started but not yet completed. It is incremented after
    ''' DownloadFileAsync, decremented in the completion handler through Interlocked, and reset to 0
    ''' by CheckForNewFiles before it queues anything.
    ''' </summary>
    Private DownloadsInProgressFileCnt As Integer = 0
    ''' <summary>
    ''' Names as written in the manifest (plus SQLite.zip) whose download was started;
    ''' ProcessDownloads uses each one to find its zip in Distribution and the matching old file in
    ''' Updates.
    ''' </summary>
    Private UpdatedFileList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' DistributionLocation and UpdateLocation are only assigned in CheckForNewFiles, so
    ''' ProcessDownloads depends on that method having run first.
    ''' </summary>
    Private DistributionLocation As String
    Private UpdateLocation As String
    ''' <summary>
    ''' Manifest parsed by CheckForNewFiles; its Component elements decide which files are
    ''' downloaded.
    ''' </summary>
    Private Doc As XDocument = Nothing

    ''' <summary>
    ''' Raised at every end of the update path: after a successful copy, when nothing was queued,
    ''' and after any error shown in a message box.
    ''' </summary>
    Public Event UpdateComplete(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Parsed in CheckForNewFiles to reach the distribution blob containers.
    ''' </summary>
    Private Const AzureStorageConnectionString As String = "DefaultEndpointsProtocol=https;AccountName=<storage-account-name>;AccountKey=<storage-account-key>;EndpointSuffix=core.windows.net"

    ''' <summary>
    ''' Picks both the blob container for the manifest and the path segment of each download URL.
    ''' </summary>
    Public Enum DistributionTypeEnum
        Production
        Staging
    End Enum

#Region "Public Properties"

    Private m_ValidationMessageVisible As Boolean = True
    Public Property ValidationMessageVisible As Boolean
        Get
            Return m_ValidationMessageVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ValidationMessageVisible, value, "") Then
                RaisePropertyChanged("ValidationMessageVisible")
            End If
        End Set
    End Property

    Private m_ToolBarVisible As Boolean = False
    Public Property ToolBarVisible As Boolean
        Get
            Return m_ToolBarVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ToolBarVisible, value, "") Then
                RaisePropertyChanged("ToolBarVisible")
            End If
        End Set
    End Property

    Public ReadOnly Property WindowIcon As String
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    Private m_InstallationOK_Visible As Boolean
    Public Property InstallationOK_Visible As Boolean
        Get
            Return m_InstallationOK_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_InstallationOK_Visible, value, "") Then
                RaisePropertyChanged("InstallationOK_Visible")
            End If
        End Set
    End Property

    Private m_DatabaseOK_Visible As Boolean
    Public Property DatabaseOK_Visible As Boolean
        Get
            Return m_DatabaseOK_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DatabaseOK_Visible, value, "") Then
                RaisePropertyChanged("DatabaseOK_Visible")
            End If
        End Set
    End Property

    Private m_Progress_Visible As Boolean
    Public Property Progress_Visible As Boolean
        Get
            Return m_Progress_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_Progress_Visible, value, "") Then
                RaisePropertyChanged("Progress_Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at 100. CheckForNewFiles sets it to the component count plus one for SQLite.zip, and
    ''' StartValidationProcess puts it back to 100 for its database phase.
    ''' </summary>
    Private m_ProgressMax As Integer = 100
    Public Property ProgressMax As Integer
        Get
            Return m_ProgressMax
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_ProgressMax, value, "") Then
                RaisePropertyChanged("ProgressMax")
            End If
        End Set
    End Property

    Private m_ProgressValue As Integer
    Public Property ProgressValue As Integer
        Get
            Return m_ProgressValue
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_ProgressValue, value, "") Then
                RaisePropertyChanged("ProgressValue")
            End If
        End Set
    End Property

    Private m_ShowIconConvertData As Boolean
    Public Property ShowIconConvertData As Boolean
        Get
            Return m_ShowIconConvertData
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowIconConvertData, value, "") Then
                RaisePropertyChanged("ShowIconConvertData")
            End If
        End Set
    End Property

    Private m_ShowIconOpenV5 As Boolean
    Public Property ShowIconOpenV5 As Boolean
        Get
            Return m_ShowIconOpenV5
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowIconOpenV5, value, "") Then
                RaisePropertyChanged("ShowIconOpenV5")
            End If
        End Set
    End Property

    Private m_ProgressText As String = "Progress"
    Public Property ProgressText As String
        Get
            Return m_ProgressText
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ProgressText, value, "") Then
                RaisePropertyChanged("ProgressText")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain auto-property with no change notification; StartValidationProcess polls it in a loop
    ''' rather than binding to it.
    ''' </summary>
    Public Property ProcessCompleted As Boolean = False

    Private m_CurrentFile As String
    Public Property CurrentFile As String
        Get
            Return m_CurrentFile
        End Get
        Set(value As String)
            If ChangePropertyValue(m_CurrentFile, value, "") Then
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
            If ChangePropertyValue(m_DistributionType, value, "") Then
                RaisePropertyChanged("DistributionType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The wording depends only on DistributionType, so Staging gets the longer text and every
    ''' other value gets the production text.
    ''' </summary>
    Public ReadOnly Property DistributionTypeDsc As Object
        Get
            If DistributionType = DistributionTypeEnum.Production Then
                Return "Please wait while the configuration is updated"
            Else
                Return "Please wait while the configuration is updated from Staging"
            End If
        End Get
    End Property

    Private m_MenuBarButtonCommand As Object
    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            ' The command is built on first read and cached, so every later binding gets the same
            ' instance.
            If m_MenuBarButtonCommand Is Nothing Then
                Dim factory As ICommandFactory = New GenericCommand()
                m_MenuBarButtonCommand = factory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)
            End If

            Return m_MenuBarButtonCommand
        End Get
    End Property

#End Region

#Region "Commands"

    Private Function MenuBarButtonCommandCanExecute() As Boolean
        If ExecutingCommand Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Async Sub cannot be awaited by the caller, so all exceptions are caught here and shown
    ''' instead of being thrown. ExecutingCommand is cleared at the end on both the normal and the
    ''' caught path.
    ''' </summary>
    Private Async Sub MenuBarButtonCommandExecute(Param As String)
        ExecutingCommand = True
        Try
            Dim WhichMenu As String = Param

            Select Case WhichMenu
                Case "OpenV5"
                    Try
                        Dim ProcessInfo As ProcessStartInfo = New ProcessStartInfo()
                        ' GetExecutingFolder already ends in the EnsembleV5 subfolder, so the
                        ' program is started from inside that folder.
                        ProcessInfo.FileName = GetExecutingFolder() + "\Tortenix.exe"
                        ProcessInfo.WindowStyle = ProcessWindowStyle.Normal

                        System.Diagnostics.Process.Start(ProcessInfo)
                    Catch ex As Exception
                        MsgBox("Failed to Start " + GetExecutingFolder() + "\Tortenix.exe - " + ex.Message)
                    End Try
                Case Else
                    ' Any parameter other than OpenV5 does nothing; awaiting an already completed
                    ' task returns at once.
                    Await Task.FromResult("")
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Execute Menu Command " + Param)
        End Try

        ExecutingCommand = False

    End Sub

#End Region

#Region "Private funcs"

    ''' <summary>
    ''' Returns True as soon as the download has been started, not when it has finished; False only
    ''' if starting it throws. The Staging type maps to the "staging" URL segment and everything
    ''' else to "production". The file then arrives in SaveFileAs under the zip name.
    ''' </summary>
    Private Function DownloadDistribution(SaveFileAs As String, DownloadFile As String, DistributionType As DistributionTypeEnum) As Boolean
        Dim DownloadLocation As String = "production"

        If DistributionType = DistributionTypeEnum.Staging Then
            DownloadLocation = "staging"
        End If

        ' Only the base name is kept and .zip added, e.g. "Core.dll" becomes "Core.zip", fetched
        ' from .../distributionproduction/Core.zip for Production.
        DownloadFile = Path.GetFileNameWithoutExtension(DownloadFile)

        DownloadFile = DownloadFile + ".zip"

        Try
            Dim client As New WebClient()
            ' Runs once per download. On error it only shows the message, but the counter is still
            ' decremented, so a failed file does not stop ProcessDownloads from running once the
            ' rest finish.
            AddHandler client.DownloadFileCompleted, Sub(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
                                                         If e.Error IsNot Nothing Then
                                                             MsgBox("Log Error  " & e.Error.Message)
                                                         Else
                                                             CurrentFile = DownloadFile
                                                             ProgressValue = ProgressValue + 1
                                                         End If
                                                         Interlocked.Decrement(DownloadsInProgressFileCnt)       'Reduce count of Resource Files being Downloaded
                                                         client.Dispose()
                                                         ' The counter is re-read after the decrement; the
                                                         ' completion that leaves it at zero starts
                                                         ' extraction and copying.
                                                         If DownloadsInProgressFileCnt = 0 Then                 'If Last 
                                                             ProcessDownloads()                                     'Unzip and Process Response File
                                                         End If
                                                     End Sub

            Dim DownloadUri As Uri = New Uri(String.Format("https://storage.example/distribution{0}/{1}", DownloadLocation, DownloadFile))

            client.DownloadFileAsync(DownloadUri, String.Format("{0}/{1}", SaveFileAs, DownloadFile))
            ' The count rises only after DownloadFileAsync returns without throwing, so a download
            ' that fails to start is never counted.
            Interlocked.Increment(DownloadsInProgressFileCnt)       'Increment Number of Resource Files being Downloaded
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Cuts the executing assembly path at its last backslash and appends EnsembleV5, e.g.
    ''' "C:\App\Tool.dll" gives "C:\App\EnsembleV5".
    ''' </summary>
    Private Function GetExecutingFolder() As String
        Dim MyPath As String = Assembly.GetExecutingAssembly().Location

        MyPath = MyPath.Substring(0, MyPath.LastIndexOf("\"))

        Return MyPath + "\EnsembleV5"
    End Function

    ''' <summary>
    ''' Called from the last download completion. It extracts every listed zip into Updates, then
    ''' copies the top-level dll and exe files and one level of subfolders into the install folder.
    ''' ProcessCompleted is set only when both stages succeed.
    ''' </summary>
    Private Sub ProcessDownloads()
        Dim ExecutingFolder As String = GetExecutingFolder()
        Dim ArchiveFolder As String = GetExecutingFolder() + "\Archive"

        Try
            For Each ong In UpdatedFileList
                ' Each list entry is turned back into its zip name in the Distribution folder;
                ' entries whose zip is absent (such as failed downloads) are skipped.
                Dim FI As New FileInfo(String.Format("{0}\{1}", DistributionLocation, Path.GetFileNameWithoutExtension(ong) + ".zip"))
                If FI.Exists = True Then
                    ' Removes the previously extracted file with the manifest's name from Updates,
                    ' because ExtractToDirectory throws if a file it writes already exists.
                    Dim OldFile As New FileInfo(String.Format("{0}\{1}", UpdateLocation, ong))
                    If OldFile.Exists = True Then
                        OldFile.Delete()
                    End If

                    ZipFile.ExtractToDirectory(FI.FullName, UpdateLocation)
                End If
            Next
        Catch ex As Exception
            ' Any extraction error stops the whole update here, before anything is copied;
            ' UpdateComplete is raised but ProcessCompleted stays False.
            MessageBox.Show(ex.Message, "Process Downloaded Files")
            RaiseEvent UpdateComplete(Me, New EventArgs())
            Exit Sub
        End Try

        Try
            'Move Distribution to Live Folder
            Dim components = From c In Doc.Descendants("Component") Select c

            Dim di As New DirectoryInfo(ExecutingFolder)
            Dim PlatformDir As DirectoryInfo
            di = New DirectoryInfo(UpdateLocation)

            ' Copies with overwrite, so existing program files in the install folder are replaced
            ' by the extracted versions.
            For Each fi In (di.GetFiles("*.dll"))
                fi.CopyTo(ExecutingFolder + "\" + fi.Name, True)
            Next

            For Each fi In (di.GetFiles("*.exe"))
                fi.CopyTo(ExecutingFolder + "\" + fi.Name, True)
            Next

            ' x86 and x64 are created so the subfolder copy below has targets. Any other subfolder
            ' in Updates has no such step, so its target must already exist or CopyTo fails into
            ' the catch below.
            PlatformDir = New DirectoryInfo(ExecutingFolder + "\x86")
            If PlatformDir.Exists = False Then
                PlatformDir.Create()
            End If

            PlatformDir = New DirectoryInfo(ExecutingFolder + "\x64")
            If PlatformDir.Exists = False Then
                PlatformDir.Create()
            End If

            ' Only one level of subfolders is copied; folders nested deeper inside them are not.
            For Each d In (di.GetDirectories())
                For Each fi In (d.GetFiles())
                    fi.CopyTo(ExecutingFolder + "\" + d.Name + "\" + fi.Name, True)
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Update Installation")
            RaiseEvent UpdateComplete(Me, New EventArgs())
            Exit Sub
        End Try

        ' Reaching this line is the only success path of the download route and releases the
        ' polling loop in StartValidationProcess.
        ProcessCompleted = True

        RaiseEvent UpdateComplete(Me, New EventArgs())
    End Sub

#End Region

#Region "Public Funcs"

    ''' <summary>
    ''' Builds a separate instance with Staging and sample file text for a designer to bind to; it
    ''' runs none of the update logic.
    ''' </summary>
    Public Shared ReadOnly Property V5ManagerViewModel_DesignMode As V5ManagerViewModel
        Get
            Dim _ManagerViewModel As New V5ManagerViewModel() With {
                .DistributionType = DistributionTypeEnum.Staging,
                .CurrentFile = "(Current File)"
            }
            Return _ManagerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Runs the install check first and then a timed database progress phase. It finally hides the
    ''' validation message and progress and shows the toolbar and action icons.
    ''' </summary>
    Public Async Function StartValidationProcess() As Task
        Progress_Visible = True
        ProgressText = "Validate Installation"

        Dim di As New DirectoryInfo(GetExecutingFolder())

        ' Downloading happens only when the EnsembleV5 folder is missing; an existing folder skips
        ' straight to the database phase.
        If di.Exists = False Then
            Await CheckForNewFiles()

            'Wait for config to load
            While ProcessCompleted = False
                ' Polls every two seconds. ProcessCompleted is set by ProcessDownloads on success
                ' or by CheckForNewFiles when nothing was queued; the error paths raise
                ' UpdateComplete without setting it.
                Await Task.Delay(2000)
            End While
        End If

        InstallationOK_Visible = True

        ProgressValue = 0
        ProgressText = "Validate Database"
        ProgressMax = 100

        ' Steps ProgressValue from 1 to 100 with 100 ms pauses, about ten seconds in all.
        For ival As Integer = 1 To 100
            ProgressValue = ival
            Await Task.Delay(100)
        Next

        DatabaseOK_Visible = True
        ToolBarVisible = True
        ValidationMessageVisible = False
        Progress_Visible = False

        ShowIconConvertData = True
        ShowIconOpenV5 = True

    End Function

    ''' <summary>
    ''' Returns once all downloads have been started; the actual extraction and copying happen later
    ''' in ProcessDownloads, from the download completion handlers.
    ''' </summary>
    Public Async Function CheckForNewFiles() As Task
        Dim FilesDownloaded As Integer = 0
        Dim storageAccount As CloudStorageAccount
        Dim cloudBlobClient As CloudBlobClient
        Dim cloudBlobContainer As CloudBlobContainer
        Dim blobBlob As CloudBlockBlob
        Try
            storageAccount = CloudStorageAccount.Parse(AzureStorageConnectionString)
            cloudBlobClient = storageAccount.CreateCloudBlobClient()
            ' Staging reads from "distributionstaging" and every other type from
            ' "distributionproduction", matching the URL segments used by DownloadDistribution.
            cloudBlobContainer = cloudBlobClient.GetContainerReference(If(DistributionType = DistributionTypeEnum.Staging, "distributionstaging", "distributionproduction"))
            blobBlob = cloudBlobContainer.GetBlockBlobReference("Manifest.xml")

            Dim Documents As String = ""
            Documents = Await blobBlob.DownloadTextAsync()
            Doc = XDocument.Parse(Documents)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check For Updates")
            RaiseEvent UpdateComplete(Me, New EventArgs())
            ' A failure to fetch or parse the manifest ends the method before any folder is
            ' touched.
            Exit Function
        End Try

        Try
            Dim ProgramFilesSuccess As Integer = 0
            Dim ProgramFilesFailed As Integer = 0
            Dim WebFilesSuccess As Integer = 0
            Dim WebFilesFailed As Integer = 0

            Dim ExecutingFolder As String = GetExecutingFolder()

            DistributionLocation = ExecutingFolder + "\Distribution"

            Dim di As New DirectoryInfo(DistributionLocation)

            ' Both working folders are deleted with their contents and recreated, so files from an
            ' earlier run are neither extracted nor copied again.
            If di.Exists = True Then
                di.Delete(True)
            End If

            di.Create()

            UpdateLocation = ExecutingFolder + "\Updates"

            di = New DirectoryInfo(UpdateLocation)

            If di.Exists = True Then
                di.Delete(True)
            End If

            di.Create()

            DownloadsInProgressFileCnt = 0

            Dim components = From c In Doc.Descendants("Component") Select c

            ' The extra step accounts for SQLite.zip, which is requested after the manifest
            ' components.
            ProgressMax = components.Count() + 1

            For Each file In components
                ' The XElement-to-String conversion yields Nothing when a Component has no Name
                ' element.
                Dim Fname As String = file.Element("Name")

                Dim fi = New FileInfo(String.Format("{0}/{1}", DistributionLocation, Fname))
                If fi.Exists = True Then
                    fi.Delete()
                End If

                ' Success here only means the download was started; per-file errors appear later
                ' from the completion handler.
                If DownloadDistribution(DistributionLocation, Fname, DistributionType) = True Then
                    UpdatedFileList.Add(Fname)
                    FilesDownloaded = FilesDownloaded + 1
                Else
                    MessageBox.Show("Failed to Download " + Fname, "Check For Updates")
                End If
            Next

            ' SQLite.zip is requested on every run, whether or not the manifest lists it.
            Dim Fname2 As String = "SQLite.zip"

            Dim fi2 = New FileInfo(String.Format("{0}/{1}", DistributionLocation, Fname2))
            If fi2.Exists = True Then
                fi2.Delete()
            End If

            If DownloadDistribution(DistributionLocation, Fname2, DistributionType) = True Then
                UpdatedFileList.Add(Fname2)
                FilesDownloaded = FilesDownloaded + 1
            Else
                MessageBox.Show("Failed to Download " + Fname2, "Check For Updates")
            End If

            ' With nothing queued, no completion handler will ever run, so completion has to be
            ' signalled here instead.
            If FilesDownloaded = 0 Then
                ProcessCompleted = True
                RaiseEvent UpdateComplete(Me, New EventArgs())
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check For Updates")
            RaiseEvent UpdateComplete(Me, New EventArgs())
        End Try

    End Function

#End Region

End Class
