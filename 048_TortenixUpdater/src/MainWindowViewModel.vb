' Updates an installed application from a remote distribution. CheckForNewFiles downloads an XML
' manifest, compares each listed component's version with the copy on disk, and starts a zip
' download for every component that is newer or missing. Each download's completion handler
' decrements a shared in-progress counter, and the handler that brings it to zero runs
' ProcessDownloads, which extracts the zips into an Updates folder, archives the current DLLs and
' EXEs, deletes unlisted files and copies the new files into place. The manifest document, the
' updated-file list and both folder paths are fields set by CheckForNewFiles and read by
' ProcessDownloads, so it must run first. Both paths end by raising UpdateComplete, on success or
' after showing an error.
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.IO.Compression
Imports System.Reflection
Imports System.Windows

Public Class MainWindowViewModel

    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Selects which remote distribution folder, production or staging, the manifest and zips are
    ''' fetched from.
    ''' </summary>
    Public Enum DistributionTypeEnum

        Production
        Staging
    End Enum

    Private Const AzureStorageConnectionString As String = "DefaultEndpointsProtocol=https;AccountName=<account-name>;AccountKey=<account-key>;EndpointSuffix=core.windows.net"

    ''' <summary>
    ''' Number of component downloads started but not yet completed; incremented after each transfer
    ''' is started and decremented in each completion handler.
    ''' </summary>
    Private DownloadsInProgressFileCnt As Integer = 0
    ''' <summary>
    ''' Components that passed the version check and whose download was started; ProcessDownloads
    ''' maps each entry back to its zip path and extracts it.
    ''' </summary>
    Private UpdatedFileList As New List(Of UpdatedFile)
    ''' <summary>
    ''' Folder receiving the manifest and the downloaded zips, under the application folder.
    ''' </summary>
    Private BaseDistributionLocation As String
    ''' <summary>
    ''' Folder the zips are extracted into before their files are copied into the application
    ''' folder.
    ''' </summary>
    Private UpdateLocation As String
    ''' <summary>
    ''' Parsed manifest; ProcessDownloads reads it again to decide which existing DLLs and EXEs to
    ''' keep.
    ''' </summary>
    Private Doc As XDocument = Nothing
    ''' <summary>
    ''' Set before the manifest download and cleared by its completion handler whether it succeeded
    ''' or failed; the polling loop below waits on it.
    ''' </summary>
    Private DownloadingManifest As Boolean = False
    ''' <summary>
    '''   Check if any new files need to be downloaded, if required download and apply
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Function CheckForNewFiles() As Task

        Dim ExecutingFolder As String = GetExecutingFolder()
        ' Distribution is deleted and recreated empty on each call, so the manifest and zips
        ' always come from this run.
        BaseDistributionLocation = ExecutingFolder & "\Distribution"
        Dim di As DirectoryInfo = New DirectoryInfo(BaseDistributionLocation)
        If di.Exists = True Then di.Delete(True)
        di.Create()

        Try
            Dim DistributionType As String = "production"
            ' The local string gives the distribution folder name used in the manifest URL and is
            ' passed on to DownloadDistribution.
            If Me.DistributionType = DistributionTypeEnum.Staging Then DistributionType = "staging"
            DownloadingManifest = True
            Dim wc As System.Net.WebClient = New System.Net.WebClient()
            AddHandler wc.DownloadFileCompleted, Sub(sender As Object, e As AsyncCompletedEventArgs)
                                                     DownloadingManifest = False
                                                     If e.Error IsNot Nothing Then MsgBox("Download Error for file - Manifest.xml - " & e.Error.Message)
                                                 End Sub
            Dim uri As Uri = New Uri($"https://downloads.example/distribution{DistributionType}/{"Manifest.xml"}")
            wc.DownloadFileAsync(uri, $"{BaseDistributionLocation}/{"Manifest.xml"}")

            ' WebClient reports completion only through its event, so this loop polls once a
            ' second until the handler clears the flag; a download error only shows a message
            ' there, and ReadAllText below then throws if no manifest was saved.
            While DownloadingManifest
                Await Task.Delay(1000)
            End While


            Dim xmlString As String = File.ReadAllText(BaseDistributionLocation & "\Manifest.xml")
            Doc = XDocument.Parse(xmlString)
            ' We have the Document 


        Catch ex As Exception
            ' Any failure fetching or parsing the manifest ends the update here, with
            ' UpdateComplete raised and ProcessCompleted still False.
            MessageBox.Show(ex.Message, "Check For Updates")
            RaiseEvent UpdateComplete(Me, New EventArgs())
            Exit Function
        End Try

        Dim DownloadCount As Integer = 0
        Try

            Dim CMajorVersion As Integer = 0
            Dim CMinorVersion As Integer = 0
            Dim CBuild As Integer = 0
            Dim CRevision As Integer = 0


            ' Updates is likewise emptied on each run before any extraction.
            UpdateLocation = ExecutingFolder & "\Updates"
            di = New DirectoryInfo(UpdateLocation)
            If di.Exists = True Then di.Delete(True)
            di.Create()

            ' get the base release as a Dictionary
            DownloadsInProgressFileCnt = 0
            Dim Components = From d In Doc.Descendants("Component")
                             Select d

            ' Counts every component in the manifest, not only those that end up downloaded.
            NoOfFiles = Components.Count


            ' we now have a list of components we need to check
            Dim AMajorVersion As Integer = 0
            Dim AMinorVersion As Integer = 0
            Dim ABuild As Integer = 0
            Dim ARevision As Integer = 0

            ' The A values hold the installed version of the current component and are reset in
            ' every branch below before the comparison.
            For Each Component In Components
                Dim Name As String = Component.Element("Name")
                Dim MajorVersion As Integer = Component.Element("MajorVersion")
                Dim MinorVersion As Integer = Component.Element("MinorVersion")
                Dim Build As Integer = Component.Element("Build")
                Dim Revision As Integer = Component.Element("Revision")
                Dim Size As Integer = Component.Element("Size")
                Dim FilePath As String = Component.Element("FilePath")
                ' A missing FilePath element converts to Nothing and is normalised to an empty
                ' string, meaning the application folder itself.
                If FilePath Is Nothing Then FilePath = ""

                If Name.ToLower = "sqliteruntimes.zip" Then
                    Dim lDi = New DirectoryInfo(ExecutingFolder & "\runtimes")
                    If lDi.Exists = True Then
                        AMajorVersion = 1
                        AMinorVersion = 0
                        ABuild = 0
                        ARevision = 0
                    Else
                        AMajorVersion = 0
                        AMinorVersion = 0
                        ABuild = 0
                        ARevision = 0
                    End If
                Else
                    Dim sPath As String = ExecutingFolder & $"\{Name}"
                    If FilePath <> "" Then
                        sPath = ExecutingFolder & $"\{FilePath}\{Name}"
                    End If

                    ' The installed file is looked up at the component's relative path under the
                    ' application folder.
                    Dim FI As FileInfo = New FileInfo(sPath)
                    If FI.Exists = True Then
                        AMajorVersion = 0
                        AMinorVersion = 0
                        ABuild = 0
                        ARevision = 0

                        Select Case Name
                            ' The config file is compared against the main executable's recorded
                            ' installed version, so giving both the same manifest version makes
                            ' them update together; this relies on the main executable appearing
                            ' earlier in the manifest, otherwise the recorded version is still
                            ' 0.0.0.0.
                            Case "Tortenix.exe.config"
                                ' File Tortenix.exe.config is updated after Tortenix.exe
                                AMajorVersion = CMajorVersion
                                AMinorVersion = CMinorVersion
                                ABuild = CBuild
                                ARevision = CRevision

                            Case Else

                                Dim myVersion As Version = Nothing
                                Try
                                    myVersion = AssemblyName.GetAssemblyName(FI.FullName).Version
                                    AMajorVersion = myVersion.Major
                                    AMinorVersion = myVersion.Minor
                                    ABuild = myVersion.Build
                                    ARevision = myVersion.Revision
                                Catch ex As Exception

                                End Try
                                ' Remembers the main executable's installed version for the config
                                ' file comparison.
                                If Name = "Tortenix.exe" Then
                                    CMajorVersion = AMajorVersion
                                    CMinorVersion = AMinorVersion
                                    CBuild = ABuild
                                    CRevision = ARevision
                                End If

                        End Select

                    Else


                        AMajorVersion = -1
                        AMinorVersion = -1
                        ABuild = -1
                        ARevision = -1

                    End If
                End If


                If MajorVersion > AMajorVersion Or (MajorVersion = AMajorVersion And MinorVersion > AMinorVersion) Or (MajorVersion = AMajorVersion And MinorVersion = AMinorVersion And Build > ABuild) Or (MajorVersion = AMajorVersion And MinorVersion = AMinorVersion And Build = ABuild And Revision > ARevision) Then
                    Dim sPath As String = BaseDistributionLocation

                    Dim FI As FileInfo = Nothing

                    ' Zips for components with a FilePath are saved in the matching subfolder of
                    ' Distribution, which is created here so the download has a target folder.
                    If FilePath = "" Then
                        FI = New FileInfo($"{BaseDistributionLocation}/{Name}")
                    Else
                        sPath = Path.Combine(BaseDistributionLocation, FilePath)
                        Dim di_File As DirectoryInfo = New DirectoryInfo(sPath)
                        If di_File.Exists = False Then di_File.Create()
                        FI = New FileInfo(Path.Combine(di_File.FullName, Name))
                    End If

                    ' Clears any file with the component's name from the download folder, renaming
                    ' it to .old when it cannot be deleted.
                    If FI.Exists Then
                        Try
                            FI.Delete()
                        Catch ex1 As Exception
                            FI.MoveTo(FI.FullName & ".old")
                        End Try

                    End If

                    ' The download name is the component name with its extension replaced by .zip;
                    ' e.g. Name Foo.dll with FilePath de gives de\Foo.zip.
                    Dim DFile As String = Path.GetFileNameWithoutExtension(Name)
                    DFile &= ".zip"
                    If FilePath <> "" Then
                        DFile = Path.Combine(FilePath, DFile)
                    End If

                    ' DownloadDistribution only starts the transfer, so True means the download
                    ' began, not that it finished.
                    If DownloadDistribution(BaseDistributionLocation, DFile, DistributionType) Then
                        UpdatedFileList.Add(New UpdatedFile(FilePath, Name))

                    Else
                        MessageBox.Show($"Failed to Download {Name}", "Check For Updates")
                    End If
                    ' Counted whether or not the download could be started, so a failed start
                    ' still skips the immediate completion below.
                    DownloadCount += 1

                End If
            Next

            ' With nothing to download the update finishes here; otherwise completion is signalled
            ' by ProcessDownloads after the last download handler runs.
            If DownloadCount = 0 Then
                ProcessCompleted = True
                RaiseEvent UpdateComplete(Me, New EventArgs())
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check For Updates")
            RaiseEvent UpdateComplete(Me, New EventArgs())
        End Try
    End Function

    ''' <summary>
    ''' Starts one asynchronous zip download into SaveFileAs and registers the handler that updates
    ''' progress and runs ProcessDownloads once the in-progress counter returns to zero.
    ''' </summary>
    Private Function DownloadDistribution(SaveFileAs As String, DownloadFile As String, DistributionType As DistributionTypeEnum) As Boolean

        Dim DType As String = "production"
        If DistributionType = DistributionTypeEnum.Staging Then DType = "staging"
        Try
            Dim wc As System.Net.WebClient = New System.Net.WebClient()
            AddHandler wc.DownloadFileCompleted, Sub(sender As Object, e As AsyncCompletedEventArgs)
                                                     If e.Error IsNot Nothing Then
                                                         MsgBox("Download Error for file - " & DownloadFile & " - " & e.Error.Message)
                                                     Else
                                                         ' Only successful downloads advance CurrentFile and
                                                         ' CurrentFileNo, whose setters raise PropertyChanged
                                                         ' for the window.
                                                         CurrentFile = DownloadFile
                                                         CurrentFileNo += 1
                                                     End If

                                                     ' A failed download still decrements the counter, so
                                                     ' ProcessDownloads runs anyway and skips the zips
                                                     ' that are not present.
                                                     Interlocked.Decrement(DownloadsInProgressFileCnt)
                                                     If DownloadsInProgressFileCnt = 0 Then
                                                         ' All Files downloaded, now need to extract the files
                                                         ProcessDownloads()
                                                     End If
                                                 End Sub
            Dim uri As Uri = New Uri($"https://downloads.example/distribution{DType}/{DownloadFile}")
            wc.DownloadFileAsync(uri, $"{SaveFileAs}/{DownloadFile}")

            Interlocked.Increment(DownloadsInProgressFileCnt)
            Return True
        Catch ex As Exception
            ' Any exception while creating the client or starting the transfer is reported to the
            ' caller as False.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns the running assembly's folder by cutting its path at the last backslash; e.g.
    ''' C:\Apps\App\Updater.exe gives C:\Apps\App.
    ''' </summary>
    Private Function GetExecutingFolder() As String
        Dim ExecutingFolder As String

        ExecutingFolder = Reflection.Assembly.GetExecutingAssembly().Location
        ExecutingFolder = ExecutingFolder.Substring(0, ExecutingFolder.LastIndexOf("\"))


        ' When the path contains the updater's folder name past its first character, every
        ' occurrence is replaced by the application's folder name, so an updater in a side-by-side
        ' folder works on the application's folder.
        If ExecutingFolder.IndexOf("Tortenix.Updater") > 0 Then
            ExecutingFolder = ExecutingFolder.Replace("Tortenix.Updater", "Tortenix")
        End If


        Return ExecutingFolder

    End Function

    ''' <summary>
    ''' Installs the downloaded files in stages, each in its own Try; failures while extracting or
    ''' archiving end the update with UpdateComplete, while failures in the later stages show a
    ''' message and the remaining stages still run.
    ''' </summary>
    Private Sub ProcessDownloads()

        ' All Files downloaded, now need to extract the files
        ' GetDLL Version, make back up copy delete DLLs and replace with new one.
        Dim ExecutingFolder As String = GetExecutingFolder()
        Dim ArchivePath As String = ExecutingFolder & "\Archive"

        Try
            ' Each entry is mapped back to the zip name CheckForNewFiles downloaded, and zips that
            ' are not present, such as failed downloads, are skipped.
            For Each UpdateFile In UpdatedFileList
                Dim ZipName As String = Path.GetFileNameWithoutExtension(UpdateFile.FileName) & ".zip"
                If UpdateFile.FilePath <> "" Then
                    ZipName = Path.Combine(UpdateFile.FilePath, ZipName)
                End If
                Dim dz As FileInfo = New FileInfo(Path.Combine(BaseDistributionLocation, ZipName))
                If dz.Exists Then
                    Dim sPath As String = UpdateLocation
                    If UpdateFile.FilePath <> "" Then
                        sPath = Path.Combine(UpdateLocation, UpdateFile.FilePath)
                    End If

                    Dim di_File As DirectoryInfo = New DirectoryInfo(sPath)
                    If di_File.Exists = False Then di_File.Create()
                    Dim fi As FileInfo = New FileInfo(Path.Combine(di_File.FullName, UpdateFile.FileName))

                    ' ExtractToDirectory throws when a target file already exists, so the
                    ' component's previously extracted file is removed first.
                    If fi.Exists Then
                        fi.Delete()
                    End If

                    ZipFile.ExtractToDirectory(dz.FullName, sPath)

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Process Downloaded Files")
            RaiseEvent UpdateComplete(Me, New EventArgs())
            Exit Sub
        End Try


        ' Archive is rebuilt on every run as a copy of the application folder's current DLLs and
        ' EXEs, taken before anything is deleted or replaced.
        Dim di As DirectoryInfo = New DirectoryInfo(ArchivePath)

        Try
            If di.Exists Then di.Delete(True)
            di.Create()

            di = New DirectoryInfo(ExecutingFolder)
            For Each fiOld As FileInfo In di.GetFiles("*.dll")
                fiOld.CopyTo(ArchivePath & "\" & fiOld.Name, True)
            Next
            For Each fiOld As FileInfo In di.GetFiles("*.exe")
                fiOld.CopyTo(ArchivePath & "\" & fiOld.Name, True)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Create Archive")
            RaiseEvent UpdateComplete(Me, New EventArgs())
            Exit Sub
        End Try

        Dim components = From i In Doc.Descendants("Component") Select i

        di = New DirectoryInfo(ExecutingFolder)
        Try
            ' Removes .old files left by an earlier update before new ones are created below.
            For Each fi In di.GetFiles("*.old")
                fi.Delete()
            Next

            For Each fi In di.GetFiles("*.dll")
                ' DLLs, and EXEs in the next block, whose exact name (compared case-sensitively)
                ' matches no manifest Name are deleted; matching is by name alone, regardless of
                ' FilePath.
                If Not components.Where(Function(x) x.Element("Name").Value = fi.Name).Any() Then
                    fi.Delete()
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete old DLL's " & Reflection.Assembly.GetExecutingAssembly().FullName)

        End Try

        Try
            For Each fi In di.GetFiles("*.exe")
                If Not components.Where(Function(x) x.Element("Name").Value = fi.Name).Any() Then
                    fi.Delete()
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete old EXE's " & Reflection.Assembly.GetExecutingAssembly().FullName)

        End Try

        Try


            ' Each updated DLL replaces the installed one by renaming the old file to .old and
            ' then copying; the two steps report errors separately, and the copy is attempted even
            ' if the rename failed.
            di = New DirectoryInfo(UpdateLocation)
            For Each fiUpdate As FileInfo In di.GetFiles("*.dll")
                Dim fiOld As FileInfo = New FileInfo(ExecutingFolder & "\" & fiUpdate.Name)

                Try
                    If fiOld.Exists Then fiOld.MoveTo(ExecutingFolder & "\" & fiUpdate.Name & ".old")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & fiOld.Name, "Update Installation copy (a1) " & Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try

                Try
                    ' Now copy the uodated DLL's over
                    fiUpdate.CopyTo(ExecutingFolder & "\" & fiUpdate.Name, True)

                Catch ex As Exception
                    MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & fiUpdate.Name, "Update Installation copy (a2) " & Reflection.Assembly.GetExecutingAssembly().FullName)
                End Try
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Copy Updated DLL's " & Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        Try


            ' di still points at the Updates folder from the DLL pass above; executables are
            ' replaced the same way, except that an existing .old copy is deleted first and the
            ' updater's own executable is left out.
            For Each fiUpdate As FileInfo In di.GetFiles("*.exe")
                If fiUpdate.Name <> "Tortenix.Updater.exe" Then
                    Try
                        Dim fiOldE = New FileInfo(ExecutingFolder & "\" & fiUpdate.Name & ".old")
                        If fiOldE.Exists Then fiOldE.Delete()
                        Dim fiOld As FileInfo = New FileInfo(ExecutingFolder & "\" & fiUpdate.Name)

                        If fiOld.Exists Then fiOld.MoveTo(ExecutingFolder & "\" & fiUpdate.Name & ".old")
                        fiUpdate.CopyTo(ExecutingFolder & "\" & fiUpdate.Name, True)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & fiUpdate.Name, "Update Installation copy " & Reflection.Assembly.GetExecutingAssembly().FullName)
                    End Try

                End If

            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Copy Updated EXE's " & Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        Try

            Dim diUpdate As DirectoryInfo = New DirectoryInfo(UpdateLocation)
            ' Each subfolder of Updates, such as one for a component's FilePath, is mirrored into
            ' a same-named folder of the application, but only its top-level DLLs are copied.
            For Each di In diUpdate.GetDirectories()
                Dim ResourceName As String = Path.Combine(ExecutingFolder, di.Name)
                Dim diResource As DirectoryInfo = New DirectoryInfo(ResourceName)
                If diResource.Exists = False Then diResource.Create()
                For Each fiUpdate As FileInfo In di.GetFiles("*.dll")

                    Dim fiOld As FileInfo = New FileInfo(ResourceName & "\" & fiUpdate.Name)

                    Try
                        Dim fiOldE = New FileInfo(ResourceName & "\" & fiUpdate.Name & ".old")
                        If fiOldE.Exists Then fiOldE.Delete()
                        If fiOld.Exists Then fiOld.MoveTo(ResourceName & "\" & fiUpdate.Name & ".old")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " - " & fiOld.Name, "Update Installation Resource copy (a1) " & Reflection.Assembly.GetExecutingAssembly().FullName)
                    End Try

                    Try
                        ' Now copy the uodated DLL's over
                        fiUpdate.CopyTo(ResourceName & "\" & fiUpdate.Name, True)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message & " - " & ExecutingFolder & "\" & fiUpdate.Name, "Update Installation Resource copy (a2) " & Reflection.Assembly.GetExecutingAssembly().FullName)
                    End Try
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Copy Updated DLL's " & Reflection.Assembly.GetExecutingAssembly().FullName)
        End Try

        Try
            For Each d In New DirectoryInfo(UpdateLocation).GetDirectories
                Dim dn = d.Name.ToLower

                Select Case dn

                    ' The SQLite runtimes tree is rebuilt from scratch with win-arm, win-x64 and
                    ' win-x86 native folders, and e_sqlite3.dll is copied into each; a missing
                    ' source file throws and ends this stage with a message.
                    Case "runtimes"

                        di = New DirectoryInfo(ExecutingFolder & "\runtimes")
                        If di.Exists = True Then di.Delete(True)
                        di.Create()
                        di = New DirectoryInfo(ExecutingFolder & "\runtimes\win-arm")
                        di.Create()
                        di = New DirectoryInfo(ExecutingFolder & "\runtimes\win-arm\native")
                        di.Create()
                        di = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x64")
                        di.Create()
                        di = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x64\native")
                        di.Create()
                        di = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x86")
                        di.Create()
                        di = New DirectoryInfo(ExecutingFolder & "\runtimes\win-x86\native")
                        di.Create()

                        Dim fi As FileInfo = New FileInfo(UpdateLocation & "\runtimes\win-arm\native\e_sqlite3.dll")
                        fi.CopyTo(ExecutingFolder & "\runtimes\win-arm\native\e_sqlite3.dll", True)

                        fi = New FileInfo(UpdateLocation & "\runtimes\win-x64\native\e_sqlite3.dll")
                        fi.CopyTo(ExecutingFolder & "\runtimes\win-x64\native\e_sqlite3.dll", True)

                        fi = New FileInfo(UpdateLocation & "\runtimes\win-x86\native\e_sqlite3.dll")
                        fi.CopyTo(ExecutingFolder & "\runtimes\win-x86\native\e_sqlite3.dll", True)


                End Select

            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Copy SQLite " & Reflection.Assembly.GetExecutingAssembly().FullName)

        End Try
        ' Reached whether or not the later stages reported errors, so ProcessCompleted here means
        ' every stage was attempted.
        ProcessCompleted = True
        RaiseEvent UpdateComplete(Me, New EventArgs())

    End Sub

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Shared ReadOnly Property MainWindowViewModel_DesignMode As MainWindowViewModel
        Get

            ' Preset instance with staging selected and a placeholder current file name.
            Return New MainWindowViewModel() With {.DistributionType = DistributionTypeEnum.Staging, .CurrentFile = "(Current File)"}

        End Get
    End Property

#End Region

    Event UpdateComplete(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Lets a handler of UpdateComplete tell a run that reached its end from one stopped early by
    ''' an error.
    ''' </summary>
    Public Property ProcessCompleted As Boolean = False


#Region "Public Properties"


    Private m_CurrentFile As String
    Public Property CurrentFile As String
        Get
            Return m_CurrentFile
        End Get
        Set
            If ChangePropertyValue(Of String)(m_CurrentFile, Value) Then RaisePropertyChanged("CurrentFile")

        End Set
    End Property
    Private m_DistributionType As DistributionTypeEnum
    Public Property DistributionType As DistributionTypeEnum
        Get
            Return m_DistributionType
        End Get
        Set
            If ChangePropertyValue(Of DistributionTypeEnum)(m_DistributionType, Value) Then RaisePropertyChanged("DistributionType")

        End Set
    End Property

    ''' <summary>
    ''' Message shown while updating, mentioning staging only when that distribution is selected.
    ''' </summary>
    Public ReadOnly Property DistributionTypeDsc
        Get
            If Me.DistributionType = DistributionTypeEnum.Production Then
                Return "Please wait while the configuration is updated"
            Else
                Return "Please wait while the configuration is updated from Staging"
            End If
        End Get
    End Property

    Private m_NoOfFiles As Integer = 0
    Public Property NoOfFiles As Integer
        Get
            Return m_NoOfFiles
        End Get
        Set
            If ChangePropertyValue(Of Integer)(m_NoOfFiles, Value) Then RaisePropertyChanged("NoOfFiles")
        End Set
    End Property

    Public ReadOnly Property VersionNo As String
        Get
            Return "Version : " & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        End Get
    End Property

    Private m_CurrentFileNo As Integer = 0
    Public Property CurrentFileNo As Integer
        Get
            Return m_CurrentFileNo
        End Get
        Set
            If ChangePropertyValue(Of Integer)(m_CurrentFileNo, Value) Then RaisePropertyChanged("CurrentFileNo")
        End Set
    End Property

#End Region

#Region "Property Change"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Stores Value and returns True when it differs by Object.Equals or the store is Nothing; e.g.
    ''' setting NoOfFiles from 3 to 3 returns False and raises nothing. The setters above pass no
    ''' PropertyName and raise the event themselves when True comes back.
    ''' </summary>
    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, Optional PropertyName As String = "") As Boolean
        Dim newValue As t = Value
        If LocalStore Is Nothing OrElse Not Object.Equals(LocalStore, newValue) Then
            LocalStore = newValue
            If PropertyName <> "" Then RaisePropertyChanged(PropertyName)
            Return True
        End If
        Return False
    End Function

    Sub RaisePropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

#End Region

    ''' <summary>
    ''' Pairs a downloaded component's file name with its relative subfolder, empty for the
    ''' application folder.
    ''' </summary>
    Friend Class UpdatedFile
        Friend FilePath As String
        Friend FileName As String
        Friend Sub New(FilePath As String, FileName As String)
            Me.FilePath = FilePath
            Me.FileName = FileName
        End Sub
    End Class

End Class
