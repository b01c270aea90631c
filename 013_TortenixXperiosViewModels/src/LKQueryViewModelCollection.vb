' Holds the query lookup view models in VMLK and exposes a filtered, size-capped view of them
' through VMFilteredLK, driven by LKFilter and a debounced tag filter. The load methods fill VMLK
' from QueryProxy, raise a change for VMFilteredLK, and may select the first filtered item through
' SetSelectedAsync(-1), which reads VMFilteredLK again. The first GetNextQueryImage call builds
' QueryImageList from the files on disk and starts a background download that appends server
' images to the same list. Setting CurrentLKModel tells ExtractDataViewModel about the new
' selection after a delay, but only if the selection has not changed again by then.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.AppObjects
Imports Tortenix.Xperios.DataProxy
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Net.Http

Public Class LKQueryViewModelCollection
    Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' Starts at -1 so that the first increment in GetNextQueryImage yields index 0.
    ''' </summary>
    Private CurrentWelcomeImage As Integer = -1
    ''' <summary>
    ''' Stays Nothing until the first GetNextQueryImage call. It holds bare file names relative to
    ''' the images folder, and DownloadFileAsync also appends to it from a background task.
    ''' </summary>
    Private QueryImageList As List(Of String)
    Private Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKQueryViewModel)
        Get
            Try
                ' A 36-character filter with "-" at index 8 is treated as a GUID and matched
                ' exactly against ID. If it does not parse, New Guid throws and the Catch returns
                ' Nothing. This branch and the "#" branch ignore the archive flag and
                ' LookupTakeNo.
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then   'doesn't stop applying the filter after an exact query has been selected 
                    Return VMLK.Where(Function(x) x.ID = New Guid(LKFilter))
                ElseIf LKFilter.StartsWith("#") Then    'starting with "#" means search on tags not description 
                    ' "#sales" matches items whose lower-cased Tags, split on commas, hold exactly
                    ' "sales". Parts are not trimmed, so a Tags value of "a, sales" yields "
                    ' sales" and does not match.
                    Return VMLK.Where(Function(x) x.Tags.ToLower.Split(",").Contains(LKFilter.ToLower.Substring(1)))
                End If
                ' This check comes after the two branches above. If VMLK is Nothing there, those
                ' branches throw and the Catch returns Nothing.
                If VMLK Is Nothing Then Return Nothing
                ' GetFilteredLKList returns Nothing only when both LKFilter and LKFilterTag are
                ' empty. In that case the prefix match below runs with an empty LKFilter, and
                ' StartsWith("") accepts every item, so the first LookupTakeNo items are shown.
                Dim FilteredList As IEnumerable(Of LKQueryViewModel) = GetFilteredLKList()
                If Not FilteredList Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return FilteredList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    'Get matching string, STARTING with string 
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(Function(x) x.QueryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive AndAlso x.QueryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get

    End Property

    Public Property VMLK As ObservableCollection(Of LKQueryViewModel)
        Get
            Return m_vmLK
        End Get

        Set(value As ObservableCollection(Of LKQueryViewModel))
            ' The handler is moved from the old collection to the new one, so only the current
            ' collection stays wired to ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKQueryViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Precondition: ID must be present in VMLK, because LookupChanged is called on the first
        ' match without a null check.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged()
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetNextQueryImage() As Stream
        'QueryImages
        Dim ImagesLocationFolder As String = IO.Path.Combine(Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Development), "QueryImages")
        ' The folder is scanned only once per instance. Later calls just rotate through the list,
        ' which keeps growing while the background download runs.
        If QueryImageList Is Nothing Then
            QueryImageList = New List(Of String)
            Dim ImagesLocationDirectory = New IO.DirectoryInfo(ImagesLocationFolder)
            If Not ImagesLocationDirectory.Exists Then
                ImagesLocationDirectory.Create()
            End If
            'Add any files that are on disk to the list 
            Dim DeleteFileList As New List(Of FileInfo)
            For Each FI As FileInfo In ImagesLocationDirectory.GetFiles
                ' Zero-length files are deleted rather than shown. If a delete fails, the error is
                ' ignored and the file is still left out of the list.
                If FI.Length = 0 Then
                    DeleteFileList.Add(FI)
                Else
                    QueryImageList.Add(FI.Name)
                End If
            Next
            For Each FI As FileInfo In DeleteFileList
                Try
                    FI.Delete()
                Catch ex As Exception

                End Try
            Next
            ' The download is not awaited, so the first call sees only files already on disk, and
            ' downloaded images appear in later calls.
            Task.Run(Async Function()
                         Await DownloadReportImagesAsync(ImagesLocationDirectory)
                     End Function)
        End If
        If QueryImageList.Count > 0 Then
            ' Round robin: with three images the indices run 0, 1, 2, 0, and so on.
            CurrentWelcomeImage += 1
            If CurrentWelcomeImage >= QueryImageList.Count Then CurrentWelcomeImage = 0
            Try
                ' The caller receives an open stream and is responsible for disposing of it. If
                ' the file cannot be opened, the embedded default image is returned instead.
                Return File.OpenRead(Path.Combine(ImagesLocationFolder, QueryImageList(CurrentWelcomeImage)))
            Catch ex As Exception
                Return Assembly.GetManifestResourceStream(Assembly.GetName().Name + ".QueryImageDefault.jpg")
            End Try
        Else
            Return Assembly.GetManifestResourceStream(Assembly.GetName().Name + ".QueryImageDefault.jpg")
        End If
    End Function

    Public ReadOnly Property ItemsPerPage As Integer
        Get
            ' Gives the smaller of 5 and the filtered count, so 3 items give 3 and 8 items give 5.
            ' VMFilteredLK is re-evaluated on every access.
            Dim NoItems As Integer = 5
            If VMFilteredLK IsNot Nothing Then
                If NoItems > VMFilteredLK.Count Then NoItems = VMFilteredLK.Count
            End If
            Return NoItems
        End Get
    End Property

    Public ReadOnly Property ShowCarousel As Boolean
        Get
            ' A carousel needs at least two filtered items.
            If VMFilteredLK Is Nothing OrElse VMFilteredLK.Count < 2 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property ShowCentreOverride As Boolean
        Get
            ' True when fewer than three items are shown or when the filtered view is Nothing.
            If VMFilteredLK Is Nothing OrElse VMFilteredLK.Count < 3 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ShowSelectedItem As Boolean
        Get
            Return CurrentLKModel IsNot Nothing
        End Get
    End Property

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        If LKFilter = "" AndAlso LKFilterTag = "" Then
            Return Nothing
        End If
        Dim TagList As IEnumerable(Of LKQueryViewModel)
        ' VB's Trim removes only spaces, so commas are first turned into spaces. A tag filter made
        ' only of separators then counts as empty.
        If Trim(Replace(LKFilterTag, ",", " ")) <> "" Then
            Dim FoundList As New List(Of LKQueryViewModel)
            ' Filter words are split on commas and spaces. Empty words from repeated or trailing
            ' separators are dropped, and a filter of separators alone filters nothing.
            For Each Tag As String In LKFilterTag.ToLower.Replace(",", " ").Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                ' Each word is matched as a substring against the hyphen-free ID, the description,
                ' or the raw Tags string. Matches for different words are combined as OR. Contains
                ' skips items already found, so each item appears once, in the order it was first
                ' found.
                For Each m In VMLK.Where(Function(x) x.ID.ToString.ToLower.Replace("-", "").Contains(Tag) OrElse
                                     x.QueryDsc.ToLower.Contains(Tag) OrElse
                                     x.Tags.ToLower.Contains(Tag))
                    If Not FoundList.Contains(m) Then FoundList.Add(m)
                Next
            Next
            TagList = FoundList
        Else
            TagList = VMLK
        End If
        ' LKFilter then narrows the tag result. Here the ID is matched by prefix on its hyphenated
        ' lower-case form, while the description is matched by substring.
        If LKFilter <> "" Then
            Return TagList.Where(Function(x) x.ID.ToString.ToLower.StartsWith(LKFilter.ToLower) OrElse x.QueryDsc.ToLower.Contains(LKFilter.ToLower))
        Else
            Return TagList
        End If
    End Function

    Public Property LKFilterTag As String
        Get
            Return m_LKFilterTag
        End Get
        Set(value As String)
            ' The filtered view is refreshed only when ChangePropertyValue reports a change.
            If ChangePropertyValue(m_LKFilterTag, value) Then
                FilterChanged()
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Debounces typed tag text. Each change disposes of any pending timer and starts a new one
    ''' that fires after 250 ms, so typing "sal" quickly applies only "sal", 250 ms after the last
    ''' key.
    ''' </summary>
    Public WriteOnly Property LKFilterTagText As String
        Set(value As String)
            If ChangePropertyValue(m_LKFilterText, value) Then
                ' Any change to the typed text hides the help popup straight away, without waiting
                ' for the timer.
                ShowHelpPopup = False
                If FilterTagTimer IsNot Nothing Then
                    FilterTagTimer.Change(-1, -1)
                    FilterTagTimer.Dispose()
                    FilterTagTimer = Nothing
                End If
                ' ThisTimer is declared before the timer is built so the callback can refer to it.
                ' The callback stops its own 250 ms period, so LKFilterTag is set once, on a
                ' thread-pool thread.
                Dim ThisTimer As Threading.Timer = Nothing
                ThisTimer = New Threading.Timer(Sub()
                                                    Try
                                                        ' A callback that was already queued when its timer
                                                        ' was disposed gets ObjectDisposedException here,
                                                        ' which is ignored.
                                                        ThisTimer?.Change(-1, -1)
                                                    Catch ex As ObjectDisposedException
                                                    End Try
                                                    LKFilterTag = value
                                                End Sub, Nothing, 250, 250)
                FilterTagTimer = ThisTimer
            End If
        End Set
    End Property

    Public Property ExtractDataViewModel As ExtractDataViewModel

    Private FilterTagTimer As Threading.Timer
    Private m_LKFilterTag As String = ""
    ''' <summary>
    ''' Holds only the raw typed text, for change detection. The applied filter lives in
    ''' m_LKFilterTag.
    ''' </summary>
    Private m_LKFilterText As String

    Public Overrides Property CurrentLKModel As ILKBaseViewModel
        Get
            Return MyBase.CurrentLKModel
        End Get
        Set(value As ILKBaseViewModel)
            MyBase.CurrentLKModel = value
            RaisePropertyChanged("ShowSelectedItem")

            If ExtractDataViewModel IsNot Nothing Then
                ' The notification runs in the background so the setter returns at once. See
                ' NotifyExtractDataViewModelOfChangeAsync for the delay and the check it makes.
                Task.Run(Async Function()
                             Await NotifyExtractDataViewModelOfChangeAsync(value)
                         End Function)
            End If
        End Set
    End Property

    Private Async Function DownloadReportImagesAsync(ByVal DirInfo As DirectoryInfo) As Task
        Dim BlobProxy = New AzureBlobManagerProxy()
        Dim ServerListReply = Await BlobProxy.ListTortenixContainerAsync(AzureStoreAccountEnum.Xperios, "xperios", "QueryImages")
        If Not ServerListReply.Success Then
            Await XperiosViewModel.LogErrorAsync(ServerListReply.ErrorContext)
        Else
            For Each Blob In ServerListReply.ObjectList
                ' Only blob names not already in QueryImageList are downloaded, compared by exact,
                ' case-sensitive name. Downloads run one after another, and a failed URI request
                ' is logged before the loop moves on to the next blob.
                If Not QueryImageList.Any(Function(x) x = Blob) Then
                    Dim saveFilePath = System.IO.Path.Combine(DirInfo.FullName, Blob)
                    Dim ServerURIReply = Await BlobProxy.GetContainerSecureURIAsync(AzureStoreAccountEnum.Xperios, "xperios", "QueryImages", Blob, 60)
                    If Not ServerURIReply.Success Then
                        Await XperiosViewModel.LogErrorAsync(ServerURIReply.ErrorContext)
                    Else
                        Await DownloadFileAsync(ServerURIReply.URI, saveFilePath, Blob)
                    End If
                End If
            Next
        End If
    End Function

    Public Async Function DownloadFileAsync(serverUri As Uri, saveFilePath As String, blobFileName As String) As Task
        Dim handler As HttpClientHandler = New HttpClientHandler() With {
            .UseDefaultCredentials = True
        }
        If Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "bypass" Then
            handler.Proxy = Nothing
        ElseIf Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost <> "" Then
            handler.Proxy = New System.Net.WebProxy("http://" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort)
        End If
        Using httpClient = New HttpClient(handler)
            Try
                Dim response = Await httpClient.GetAsync(serverUri)
                response.EnsureSuccessStatusCode()
                ' FileMode.Create overwrites any existing file of the same name.
                Using fileStream = New FileStream(saveFilePath, FileMode.Create, FileAccess.Write, FileShare.None)
                    Await response.Content.CopyToAsync(fileStream)
                End Using
                ' The name is added only after the copy completes. A download that fails before
                ' writing anything leaves an empty file, which the initial scan in
                ' GetNextQueryImage deletes on a later instance.
                QueryImageList.Add(blobFileName)
            Catch ex As Exception
                ' Failures are logged together with the proxy settings in use and are not
                ' rethrown, so one failed image does not stop the others.
                Dim ErrorMsg = ex.Message
                If ex.InnerException IsNot Nothing Then ErrorMsg &= vbNewLine & ex.InnerException.Message
                ErrorMsg &= vbNewLine & vbNewLine & "Settings"
                If Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "" Then
                    ErrorMsg &= vbNewLine & "Proxy : Empty"
                Else
                    ErrorMsg &= vbNewLine & "Proxy : " & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort
                End If
                XperiosViewModel.LogError(ex, "GetNextWelcomeImage", "Download of " & blobFileName & ErrorMsg)
            End Try
        End Using
    End Function

    Public Async Function LoadSharedLookupItemsAsync() As Task(Of ServerReplyContext)
        'Load shared query items
        Dim SLKReply = Await New QueryProxy(True, False).QueryLookupAsync("Share=True")
        ' Shared items are appended to the existing collection rather than replacing it, with no
        ' duplicate check, so items already loaded stay in place.
        If VMLK Is Nothing Then VMLK = New ObservableCollection(Of LKQueryViewModel)
        If SLKReply.Success Then
            For Each LKQueryModel In SLKReply.ModelList
                VMLK.Add(New LKQueryViewModel With {
                        .LKQueryModel = LKQueryModel,
                        .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("VMFilteredLK")
        ' Unlike LoadLookupItemsAsync, this selects the first filtered item whatever AutoSelect
        ' is, and it raises VMFilteredLK before selecting rather than after.
        If VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        Return SLKReply
    End Function

    Private Async Function NotifyExtractDataViewModelOfChangeAsync(ByVal SelectedLKModel As ILKBaseViewModel) As Task
        ' After 500 ms the notification goes ahead only if this value is still the current
        ' selection by ID. A value that was replaced within that window, or a Nothing value, sends
        ' nothing.
        Await Task.Delay(500)
        If Me.CurrentLKModel IsNot Nothing AndAlso
                SelectedLKModel IsNot Nothing AndAlso
                SelectedLKModel.ID = Me.CurrentLKModel.ID Then 'to check if changed 
            Me.ExtractDataViewModel.SelectedQueryChanged()
        End If
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerLKModelListReply = Await New QueryProxy().QueryLookupAsync(Predicate)
        If ServerLKModelListReply.Success Then
            ' VMLK is replaced in both outcomes; on failure it becomes empty, and the reply is
            ' returned for the caller to inspect.
            VMLK = New ObservableCollection(Of LKQueryViewModel)
            For Each LKQueryModel In ServerLKModelListReply.ModelList
                VMLK.Add(New LKQueryViewModel With {
                         .LKQueryModel = LKQueryModel,
                         .ParentCollection = Me
                })
            Next
        Else
            VMLK = New ObservableCollection(Of LKQueryViewModel)
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return ServerLKModelListReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 picks the first filtered item that also passes this test. GUID and "#" filters
        ' accept every item; otherwise the hyphen-free ID or the description must contain
        ' LKFilter. For example, an empty LKFilter accepts everything, so the first item is
        ' chosen.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(
                    VMFilteredLK.Where(Function(x) (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-") OrElse
                               LKFilter.StartsWith("#") OrElse
                               x.ID.ToString.ToLower.Replace("-", "").Contains(LKFilter.ToLower) OrElse
                               x.QueryDsc.ToLower.Contains(LKFilter.ToLower))?.FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))

        End If

    End Function

End Class
