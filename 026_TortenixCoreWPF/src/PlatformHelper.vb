Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Threading.Tasks
Imports System.Windows
Imports Tortenix.Core.ViewModels
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices
Imports Windows.Storage

Public Class PlatformHelper
    Implements IPlatformHelper

    Public Function GetLastDeviceInput() As Date Implements IPlatformHelper.GetLastDeviceInput

        Dim lastInput As New LASTINPUTINFO
        lastInput.cbSize = CType(System.Runtime.InteropServices.Marshal.SizeOf(lastInput), UInteger)
        GetLastInputInfo(lastInput)
        Dim dt As Date = DateTime.Now.AddMilliseconds(-(Environment.TickCount - lastInput.dwTime))

        Return dt
    End Function

    <StructLayout(LayoutKind.Sequential)> Friend Structure LASTINPUTINFO
        Public cbSize As UInteger
        Public dwTime As UInteger
    End Structure

    <DllImport("User32.dll")> _
    Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) _
        As Boolean
    End Function

    Private Shared ApplicationFolderDirectory As String
    Private Shared ConfigFileName As String
    Private Shared ConfigViewModel As TortenixConfigViewModel
    Public ReadOnly Property TortenixConfigViewModel As TortenixConfigViewModel Implements IPlatformHelper.TortenixConfigViewModel
        Get
            Return ConfigViewModel
        End Get
    End Property

    Public ReadOnly Property WindowIcon As String Implements IPlatformHelper.WindowIcon
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    Public Overridable Sub LoadConfig(ProductName As String) Implements IPlatformHelper.LoadConfig
        Try
            Dim AppDataFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            ConfigFileName = Me.GetExecutingFolder & String.Format("\Tortenix.{0}.Json", ProductName)
            Dim fi As IO.FileInfo = New IO.FileInfo(ConfigFileName)
            If fi.Exists Then
                Using srFile As IO.StreamReader = IO.File.OpenText(ConfigFileName)
                    Dim JSer As JsonSerializer = New JsonSerializer
                    ConfigViewModel = CType(JSer.Deserialize(srFile, GetType(TortenixConfigViewModel)), TortenixConfigViewModel)

                    If (Not (String.IsNullOrEmpty(ConfigViewModel.DataFolderDirectory))) Then
                        AppDataFolder = ConfigViewModel.DataFolderDirectory.ToLower().Replace("{username}", Environment.UserName)
                        Dim di As IO.DirectoryInfo = New System.IO.DirectoryInfo(AppDataFolder)
                        If Not (di.Exists) Then
                            di.Create()
                        End If

                    End If

                    If String.IsNullOrEmpty(ConfigViewModel.ProxyHost) Then
                        ConfigViewModel.ProxyHost = ""
                    End If
                    If String.IsNullOrEmpty(ConfigViewModel.ProxyPort) Then
                        ConfigViewModel.ProxyPort = 0
                    End If

                    If String.IsNullOrEmpty(ConfigViewModel.ProxyUsername) Then
                        ConfigViewModel.ProxyUsername = ""
                    End If
                    If String.IsNullOrEmpty(ConfigViewModel.ProxyPassword) Then
                        ConfigViewModel.ProxyPassword = ""
                    End If

                    If (ConfigViewModel.ProxyHost <> "" OrElse ConfigViewModel.ProxyPort <> 0) Then
                        If ConfigViewModel.ProxyHost.StartsWith("Http://") OrElse ConfigViewModel.ProxyHost.StartsWith("Https://") OrElse (ConfigViewModel.ProxyPort = 0 And ConfigViewModel.ProxyHost <> "bypass") Then
                            MessageBox.Show("Invalid Proxy details Specified - " & ConfigViewModel.ProxyHost, String.Format("Tortenix {0} - Get Proxy Details", ProductName))
                            ConfigViewModel.ProxyHost = ""
                            ConfigViewModel.ProxyPort = 0
                        End If

                    End If

                End Using
            Else
                ConfigViewModel = New TortenixConfigViewModel() With {.DataFolderDirectory = "", .ProxyHost = "", .ProxyPassword = "", .ProxyPort = 0, .ProxyUsername = "", .Version = 1}
            End If
            ApplicationFolderDirectory = AppDataFolder & "\Tortenix\"
        Catch ex As Exception
            MessageBox.Show("Invalid Tortenix Config File - " & ex.Message, String.Format("Tortenix {0} - Get Tortenix Config", ProductName))
        End Try
    End Sub

    ''' <summary>
    ''' The form the Xperios start calls: the Xperios settings file, with a failed read returned in the reply.
    ''' </summary>
    Public Function LoadConfig() As ServerReplyContext Implements IPlatformHelper.LoadConfig
        Dim Reply As New ServerReplyContext
        LoadConfig("Xperios")
        If ConfigViewModel Is Nothing Then
            Reply.SetError("Load Config", "Invalid Tortenix Config File - " & ConfigFileName, "")
        End If
        Return Reply
    End Function

    Public Sub ForceShutdown() Implements IPlatformHelper.ForceShutdown
        Application.Current.Shutdown()
    End Sub

    Public Sub InvokeUI(ByVal Action As Action) Implements IPlatformHelper.InvokeUI
        Application.Current.Dispatcher.Invoke(Action)
    End Sub

    Public Overridable Sub DisplayConfigWindow() Implements IPlatformHelper.DisplayConfigWindow

        Dim ProxyWindow As winProxyOptions = New winProxyOptions With {.DataContext = Me}
        If ProxyWindow.ShowDialog Then
            Try
                Using SWFile As IO.StreamWriter = IO.File.CreateText(ConfigFileName)
                    Dim JSer As JsonSerializer = New JsonSerializer()
                    JSer.Formatting = Newtonsoft.Json.Formatting.Indented
                    JSer.Serialize(SWFile, TortenixConfigViewModel)
                End Using
            Catch ex As Exception
                MessageBox.Show("Can't savbe Tortenix Config File - " & ex.Message, "Save Tortenix Config")
            End Try

        End If
    End Sub

    Public Overridable Function ApplicationDataFolder(ProductName As String, IsProduction As Boolean) As String Implements IPlatformHelper.ApplicationDataFolder
        Return IO.Path.Combine(ApplicationFolderDirectory, GetFileName(ProductName, IsProduction))
    End Function

    Public Overridable Function GetExecutingFolder() As String Implements IPlatformHelper.GetExecutingFolder
        Dim ExecutingFolder As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        ExecutingFolder = ExecutingFolder.Substring(0, ExecutingFolder.LastIndexOf("\"))
        Return ExecutingFolder

    End Function

    Public Overridable Function GetDocumentsFolder(ProductName As String, IsProduction As Boolean) As String Implements IPlatformHelper.GetDocumentsFolder
        Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Tortenix\" & GetFileName(ProductName, IsProduction)
    End Function


    Public Overridable Function GetTempFolder() As String Implements IPlatformHelper.GetTempFolder
        Return System.IO.Path.GetTempPath()
    End Function
    Private Function GetFileName(ProductName As String, IsProduction As Boolean) As String
        If Not IsProduction Then
            Return ProductName & "Staging"
        End If
        Return ProductName
    End Function

    Public Function GetImageSource(MediaFile As Object) As Object Implements IPlatformHelper.GetImageSource
        Throw New NotImplementedException
    End Function

    Public Function TakePictureAsync() As Task(Of Byte()) Implements IPlatformHelper.TakePictureAsync
        Throw New NotImplementedException()
    End Function

    Public Function GetImageStream(ByVal MediaFile As Object) As Object Implements IPlatformHelper.GetImageStream
        Throw New NotImplementedException()
    End Function

    Public Function GetImageFromStorageAsync() As Task(Of StorageFile) Implements IPlatformHelper.GetImageFromStorageAsync
        Throw New NotImplementedException()
    End Function

    Public Function ResizeImageAsync(Image() As Byte) As System.Threading.Tasks.Task(Of Byte()) Implements IPlatformHelper.ResizeImageAsync
        Throw New NotImplementedException
    End Function

    Public Sub ClipboardSave(ByVal Data As Object) Implements IPlatformHelper.ClipboardSave
        WPF_ClipboardSave(Data)
    End Sub

    Public Function ClipboardGet() As ClipboardContent Implements IPlatformHelper.ClipboardGet
        Return WPF_ClipboardGet()
    End Function

    Public Sub DisplayMessage(ByVal Title As String, ByVal Message As String) Implements IPlatformHelper.DisplayMessage
        WPF_DisplayMessage(Title, Message)
    End Sub

    Public Sub DisplayErrorMessage(ByVal Title As String, ByVal Message As String, Optional ByVal SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, Message, SetOwner)
    End Sub

    Public Sub DisplayErrorMessage(ByVal Title As String, ByVal ErrorContext As IErrorContext, Optional ByVal SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, ErrorContext, SetOwner)
    End Sub

    Public Sub DisplayErrorMessage(ByVal Title As String, ByVal ex As System.Exception, Optional ByVal SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, ex, SetOwner)
    End Sub

    Public Function Question(ByVal Title As String, ByVal Message As String) As Boolean Implements IPlatformHelper.Question
        Return WPF_Question(Title, Message)
    End Function

    Public Function Question(ByVal Title As String, ByVal Message As String, ByVal IncludeCancel As Boolean) As Integer Implements IPlatformHelper.Question
        Return CInt(WPF_Question(Title, Message, IncludeCancel))
    End Function

    Public Function QuestionAsync(ByVal Title As String, ByVal Message As String) As System.Threading.Tasks.Task(Of Boolean) Implements IPlatformHelper.QuestionAsync
        Return Task.FromResult(Of Boolean)(Question(Title, Message))
    End Function

    Public Function QuestionAsync(ByVal Title As String, ByVal Message As String, ByVal IncludeCancel As Boolean) As System.Threading.Tasks.Task(Of Integer) Implements IPlatformHelper.QuestionAsync
        Return Task.FromResult(Of Integer)(Question(Title, Message, IncludeCancel))
    End Function

    Public Function GetImageSourceFromPathGeomentry(ByVal Background As TortenixCoreEnums.StandardColoursEnum, ByVal Path As String, Optional ByVal Width As Integer = 35, Optional ByVal Height As Integer = 35, Optional ByVal Scale As Single = 1) As Object Implements IPlatformHelper.GetImageSourceFromPathGeomentry
        Throw New NotImplementedException
    End Function

    Public Function GetImageSourceFromPathGeomentry(ByVal Path As String, Optional ByVal Width As Integer = 35, Optional ByVal Height As Integer = 35, Optional ByVal Scale As Single = 1) As Object Implements IPlatformHelper.GetImageSourceFromPathGeomentry
        Throw New NotImplementedException
    End Function


#Region "WPF Specific Calls"

    Public Function GetResourceImage(ByVal ResourceName As String) As Object Implements IPlatformHelper.GetResourceImage
        Dim MyResourceImage As Imaging.BitmapImage = New Imaging.BitmapImage
        Dim ResourceAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetCallingAssembly

        Using ResourceStream As IO.Stream = ResourceAssembly.GetManifestResourceStream(ResourceAssembly.GetName().Name & "." & ResourceName)
            MyResourceImage.BeginInit()
            MyResourceImage.StreamSource = ResourceStream
            MyResourceImage.CacheOption = Imaging.BitmapCacheOption.OnLoad
            MyResourceImage.EndInit()
            MyResourceImage.Freeze()
        End Using

        Return MyResourceImage
    End Function


    Public Function GetImageSourceFromDataArray(ByVal DataArray() As Byte) As Object Implements IPlatformHelper.GetImageSourceFromDataArray
        Dim MyResourceImage As Imaging.BitmapImage = New Imaging.BitmapImage

        MyResourceImage.BeginInit()
        MyResourceImage.StreamSource = New IO.MemoryStream(DataArray)
        MyResourceImage.CacheOption = Imaging.BitmapCacheOption.OnLoad
        MyResourceImage.EndInit()
        MyResourceImage.Freeze()


        Return MyResourceImage
    End Function

    Public Function GetStdColour(ByVal StandardColour As TortenixCoreEnums.StandardColoursEnum) As Object Implements IPlatformHelper.GetStdColour
        Throw New NotImplementedException
    End Function

    Public Function GetCoreResourceImage(ByVal ResourceName As String) As Object Implements IPlatformHelper.GetCoreResourceImage
        Throw New NotImplementedException
    End Function

    Public Function GetZendevioAuthentication() As Object Implements IPlatformHelper.GetZendevioAuthentication
        Throw New NotImplementedException
    End Function


    Public Function GetTextFromScannerResult(ByVal Result As Object) As String Implements IPlatformHelper.GetTextFromScannerResult
        Throw New NotImplementedException
    End Function

    Public Function IsNetworkAvailable() As Boolean Implements IPlatformHelper.IsNetworkAvailable
        Throw New NotImplementedException
    End Function

    Public Sub WPF_ClipboardSave(ByVal Data As Object)
        System.Windows.Clipboard.SetDataObject(Data)
    End Sub

    Public Function WPF_ClipboardGet() As ClipboardContent
        Dim ReturnData As New ClipboardContent
        If Application.Current.Dispatcher.CheckAccess Then
            Try


                If Clipboard.ContainsAudio Then
                    ReturnData.AudioStream = Clipboard.GetAudioStream()
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.AudioStream
                ElseIf Clipboard.ContainsFileDropList Then
                    ReturnData.FileList = New List(Of String)
                    For Each File As String In Clipboard.GetFileDropList
                        ReturnData.FileList.Add(File)
                    Next
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.FileList
                ElseIf Clipboard.ContainsImage Then

                    Dim RetData As BitmapSource = Clipboard.GetImage
                    Dim jpgEncoder As Imaging.JpegBitmapEncoder = New Imaging.JpegBitmapEncoder
                    jpgEncoder.QualityLevel = 100
                    Using fs As New IO.MemoryStream
                        jpgEncoder.Frames.Add(Imaging.BitmapFrame.Create(RetData))
                        jpgEncoder.Save(fs)
                        ReturnData.ImageByteArray = fs.ToArray
                        fs.Close()
                    End Using

                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Image
                ElseIf Clipboard.ContainsText(TextDataFormat.Html) Then
                    ReturnData.Text = Clipboard.GetText(TextDataFormat.Html)
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.HTML
                ElseIf Clipboard.ContainsText(TextDataFormat.CommaSeparatedValue) Then
                    ReturnData.Text = Clipboard.GetText(TextDataFormat.CommaSeparatedValue)
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.CommaSeparatedValue
                ElseIf Clipboard.ContainsText(TextDataFormat.Rtf) Then
                    ReturnData.Text = Clipboard.GetText(TextDataFormat.Rtf)
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.RTF
                ElseIf Clipboard.ContainsText(TextDataFormat.Text) Then
                    ReturnData.Text = Clipboard.GetText(TextDataFormat.Text)
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Text
                ElseIf Clipboard.ContainsText(TextDataFormat.UnicodeText) Then
                    ReturnData.Text = Clipboard.GetText(TextDataFormat.UnicodeText)
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.UnicodeText
                ElseIf Clipboard.ContainsText(TextDataFormat.Xaml) Then
                    ReturnData.Text = Clipboard.GetText(TextDataFormat.Xaml)
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Xaml
                Else
                    ReturnData.DataObject = Clipboard.GetDataObject
                    ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.DataObject
                End If
            Catch ex As Exception
                ReturnData.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.ClipboardException
                ReturnData.Text = ex.Message
            End Try
        Else
            Return Application.Current.Dispatcher.Invoke(Function() WPF_ClipboardGet())
        End If
        Return ReturnData
    End Function

    Public Sub WPF_DisplayMessage(ByVal Title As String, ByVal Message As String)
        If Application.Current Is Nothing Then
            MessageBox.Show(Message, Title)
        ElseIf Application.Current.Dispatcher.CheckAccess Then

            Dim MDW As New winShowInformation

            If Application.Current.MainWindow.IsLoaded Then MDW.Owner = Application.Current.MainWindow
            MDW.Display(Title, Message)

        Else
            Application.Current.Dispatcher.Invoke(Sub() Me.WPF_DisplayMessage(Title, Message))
        End If
    End Sub

    Public Function WPF_Question(ByVal Title As String, ByVal Message As String) As Boolean
        If Application.Current Is Nothing Then
            If (MessageBox.Show(Message, Title, MessageBoxButton.YesNo) = MessageBoxResult.Yes) Then
                Return True
            End If
            Return False
        ElseIf Application.Current.Dispatcher.CheckAccess Then

            Dim MDW As New winQuestion
            MDW.Owner = Application.Current.MainWindow
            Return MDW.Display(Title, Message)
        Else
            Return Application.Current.Dispatcher.Invoke(Function() Me.WPF_Question(Title, Message))
        End If
    End Function

    Public Function WPF_Question(ByVal Title As String, ByVal Message As String, ByVal IncludeCancel As Boolean) As Integer
        If Application.Current Is Nothing Then
            If (MessageBox.Show(Message, Title, MessageBoxButton.YesNoCancel) = MessageBoxResult.Yes) Then
                Return 1
            End If
            Return 0
        ElseIf Application.Current.Dispatcher.CheckAccess Then

            Dim MDW As New winQuestion
            MDW.Owner = Application.Current.MainWindow
            Return MDW.Display(Title, Message, IncludeCancel)
        Else
            Return Application.Current.Dispatcher.Invoke(Function() Me.WPF_Question(Title, Message, IncludeCancel))
        End If
    End Function

    Public Sub WPF_DisplayErrorMessage(ByVal Title As String, ByVal Message As String, Optional ByVal SetOwner As Boolean = True)
        If Application.Current Is Nothing Then
            MessageBox.Show(Message, Title)
        ElseIf Application.Current.Dispatcher.CheckAccess Then


            Dim MDW As New winShowError
            If SetOwner Then MDW.Owner = Application.Current.MainWindow
            MDW.Display(Title, Message)

        Else
            Application.Current.Dispatcher.Invoke(Sub() Me.WPF_DisplayErrorMessage(Title, Message, SetOwner))
        End If
    End Sub


    Public Sub WPF_DisplayErrorMessage(ByVal Title As String, ByVal ErrorContext As IErrorContext, Optional ByVal SetOwner As Boolean = True)
        If Application.Current Is Nothing Then
            MessageBox.Show(GetFullErrorMessage(ErrorContext) & vbCrLf & ErrorContext.AdditionalInformation, Title)
        ElseIf Application.Current.Dispatcher.CheckAccess Then
            If ErrorContext Is Nothing Then
                WPF_DisplayErrorMessage(Title, "Unknown Error")
            Else
                If ErrorContext.IsFatal Then
                    Dim MDW As New winShowErrorDetailed
                    If SetOwner Then MDW.Owner = Application.Current.MainWindow
                    MDW.Display(Title, ErrorContext)
                Else
                    Dim MDW As New winShowError
                    MDW.Display(Title, ErrorContext)
                End If
            End If


        Else
            Application.Current.Dispatcher.Invoke(Sub() Me.WPF_DisplayErrorMessage(Title, ErrorContext, SetOwner))
        End If
    End Sub

    Public Sub WPF_DisplayErrorMessage(ByVal Title As String, ByVal ex As Exception, Optional ByVal SetOwner As Boolean = True)
        If Application.Current Is Nothing Then
            MessageBox.Show(GetFullErrorMessage(ex), Title)
        ElseIf Application.Current.Dispatcher.CheckAccess Then

            Dim MDW As New winShowError
            If SetOwner Then MDW.Owner = Application.Current.MainWindow
            MDW.Display(Title, ex)

        Else
            Application.Current.Dispatcher.Invoke(Sub() Me.WPF_DisplayErrorMessage(Title, ex, SetOwner))
        End If
    End Sub

    Private Function GetFullErrorMessage(ByVal Ex As Exception) As String
        Dim ErrorMessage As String = Ex.Message
        If Not Ex.InnerException Is Nothing Then
            ErrorMessage &= vbCrLf & GetFullErrorMessage(Ex.InnerException)
        End If
        Return ErrorMessage
    End Function

    Private Function GetFullErrorMessage(ByVal ErrorContext As IErrorContext) As String
        Dim ErrorMessage As String = ErrorContext.Message
        If Not ErrorContext.InnerErrorContext Is Nothing Then
            ErrorMessage &= vbCrLf & GetFullErrorMessage(ErrorContext.InnerErrorContext)
        End If
        Return ErrorMessage
    End Function


#End Region
End Class
