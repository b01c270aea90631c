' Provides the shared application code with its desktop WPF services through IPlatformHelper:
' reading and saving the JSON settings file, building data and documents folder paths, clipboard
' access, message and question dialogs, and loading, drawing and scaling images. LoadConfig fills
' three Shared fields: the settings file path, the deserialized settings and the data root folder.
' DisplayConfigWindow and ApplicationDataFolder later read those fields, so LoadConfig has to run
' first, and every instance sees the same values. The clipboard and dialog interface members
' forward to WPF_ methods. Each WPF_ method checks whether the caller is on the UI dispatcher
' thread and, if it is not, runs itself again there through Dispatcher.Invoke. When no WPF
' Application exists, the dialog methods fall back to a plain MessageBox.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels

Public Class PlatformHelper
    Implements IPlatformHelper

    ''' <summary>
    ''' Root for per-product data folders, built by LoadConfig with a trailing separator and used by
    ''' ApplicationDataFolder; it is Nothing until LoadConfig finishes its Try block.
    ''' </summary>
    Private Shared ApplicationFolderDirectory As String
    ''' <summary>
    ''' Full path of the settings file, set by LoadConfig and reused by DisplayConfigWindow when it
    ''' writes the edited settings back.
    ''' </summary>
    Private Shared ConfigFileName As String
    Private Shared ConfigViewModel As TortenixConfigViewModel

    ''' <summary>
    ''' Case-insensitive reading accepts property names in the file whatever their casing; indented
    ''' writing keeps the saved file readable by hand.
    ''' </summary>
    Private ReadOnly JsonOptions As New System.Text.Json.JsonSerializerOptions With {.WriteIndented = True, .PropertyNameCaseInsensitive = True}

    ''' <summary>
    ''' Sequential layout matches the native structure that GetLastInputInfo fills in; cbSize must
    ''' hold its byte size before the call.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure LASTINPUTINFO
        Public cbSize As UInteger
        Public dwTime As UInteger
    End Structure

    <DllImport("User32.dll")>
    Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
    End Function

    ''' <summary>
    ''' Turns the system tick count of the last keyboard or mouse input into a wall-clock time by
    ''' subtracting the elapsed milliseconds from now.
    ''' </summary>
    Public Function GetLastDeviceInput() As Date Implements IPlatformHelper.GetLastDeviceInput
        Dim LastInput As New LASTINPUTINFO
        LastInput.cbSize = Marshal.SizeOf(LastInput)
        GetLastInputInfo(LastInput)
        ' TickCount minus dwTime widens to Long, and masking with UInteger.MaxValue keeps the
        ' 32-bit difference correct when the tick count wraps. For example, 5000 - 2000 gives 3000
        ' ms ago; after a wrap, -2147483000 - 2147483000 = -4294966000, which masks to 1296 ms.
        Return Date.Now.AddMilliseconds(-((Environment.TickCount - LastInput.dwTime) And UInteger.MaxValue))
    End Function

    ''' <summary>
    ''' Hands out the Shared settings object, so changes made through it, such as by the config
    ''' dialog, are what DisplayConfigWindow serializes.
    ''' </summary>
    ReadOnly Property TortenixConfigViewModel As TortenixConfigViewModel Implements IPlatformHelper.TortenixConfigViewModel
        Get
            Return ConfigViewModel
        End Get
    End Property

    ''' <summary>
    ''' Returned unchanged as a string; nothing in this class parses it.
    ''' </summary>
    Public ReadOnly Property WindowIcon As String Implements IPlatformHelper.WindowIcon
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    ''' <summary>
    ''' Reads the settings JSON beside the executing assembly, normalizes its proxy fields, and
    ''' works out the data root. Any exception is reported both in the returned context and in a
    ''' MessageBox rather than thrown.
    ''' </summary>
    Public Function LoadConfig() As ServerReplyContext Implements IPlatformHelper.LoadConfig
        Dim Err As New ServerReplyContext
        Dim AppDataFolder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)

        Try
            ' ConfigFileName is set before the existence check, so DisplayConfigWindow can create
            ' the file later even when it was missing here.
            ConfigFileName = GetExecutingFolder() & "\Tortenix.Xperios.Json"
            Dim fi As New FileInfo(ConfigFileName)

            If fi.Exists Then
                Using sr = File.OpenText(ConfigFileName)
                    ConfigViewModel = System.Text.Json.JsonSerializer.Deserialize(Of TortenixConfigViewModel)(sr.ReadToEnd, JsonOptions)

                    'If we have a non-standard directory, then use it.
                    If Not String.IsNullOrEmpty(ConfigViewModel.DataFolderDirectory) Then
                        ' The whole path is lowercased before the replace, so the placeholder
                        ' matches in any casing. The user name is inserted in its own casing; for
                        ' example "D:\Data\{UserName}" becomes "d:\data\" followed by the user
                        ' name. The folder is created if absent.
                        AppDataFolder = ConfigViewModel.DataFolderDirectory.ToLower.Replace("{username}", Environment.UserName)
                        Dim NewDir As New DirectoryInfo(AppDataFolder)
                        If Not NewDir.Exists Then
                            NewDir.Create()
                        End If
                    End If

                    ' Empty or missing proxy values are normalized to "" or 0, so the checks below
                    ' can compare without null tests.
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

                    ' Checking proxy details runs only when a host or a port is given. A host with
                    ' an http or https scheme prefix is rejected, and so is a port of 0 unless the
                    ' host is exactly "bypass". For example, "proxy.local" with port 0 is cleared,
                    ' while "bypass" with port 0 is kept.
                    If ConfigViewModel.ProxyHost <> "" OrElse ConfigViewModel.ProxyPort <> 0 Then
                        'Validate
                        If ConfigViewModel.ProxyHost.StartsWith("Http://", System.StringComparison.OrdinalIgnoreCase) OrElse ConfigViewModel.ProxyHost.StartsWith("Https://", System.StringComparison.OrdinalIgnoreCase) OrElse (ConfigViewModel.ProxyPort = 0 And ConfigViewModel.ProxyHost <> "bypass") Then
                            MessageBox.Show("Invalid Proxy details Specified - " & ConfigViewModel.ProxyHost, "Tortenix Xperios - Get Proxy Details")
                            ConfigViewModel.ProxyHost = ""
                            ConfigViewModel.ProxyPort = 0
                        End If
                    End If
                End Using
            Else
                ' A missing file yields empty defaults in memory only; nothing is written until
                ' DisplayConfigWindow saves.
                ConfigViewModel = New TortenixConfigViewModel With {.DataFolderDirectory = "", .ProxyHost = "", .ProxyPassword = "", .ProxyPort = 0, .ProxyUsername = "", .Version = 1}
            End If
            ' Built after either branch, so it is either the local application data folder or the
            ' configured folder, followed by a fixed subfolder.
            ApplicationFolderDirectory = AppDataFolder & "\Tortenix\"

        Catch ex As Exception
            ' The failure is recorded in Err for the caller; ConfigViewModel may already hold
            ' whatever was deserialized before the exception.
            Err.SetError("Load Config", "Invalid Tortenix Config File - " & ex.Message, "")
            MessageBox.Show("Invalid Tortenix Config File - " & ex.Message, "Tortenix Xperios - Get Tortenix Config")
        End Try
        Return Err
    End Function

    Public Overridable Sub DisplayConfigWindow() Implements IPlatformHelper.DisplayConfigWindow
        ' DataContext is this helper, so the dialog binds through the TortenixConfigViewModel
        ' property to the same Shared settings object that is saved below.
        Dim dlg As New winProxyOptions With {.DataContext = Me}
        Dim Result = dlg.ShowDialog

        ' ShowDialog returns a nullable Boolean; only True (OK) leads to saving, and a cancelled
        ' dialog leaves the file untouched.
        If Result Then

            Try
                ' CreateText truncates any existing file, so the whole settings object replaces
                ' the previous contents.
                Using sf As StreamWriter = File.CreateText(ConfigFileName)
                    Dim x = System.Text.Json.JsonSerializer.Serialize(TortenixConfigViewModel, JsonOptions)
                    sf.Write(x)
                End Using
            Catch ex As Exception
                MessageBox.Show($"Can't save Tortenix Config File - {ex.Message}", "Save Tortenix Config")
            End Try
        End If
    End Sub

    Public Overridable Function ApplicationDataFolder(ProductName As String, IsProduction As Boolean) As String Implements IPlatformHelper.ApplicationDataFolder
        ' Joins the configured data root with the product folder name, for example root +
        ' "FooStaging" for product "Foo" outside production.
        Return Path.Combine(ApplicationFolderDirectory, GetFileName(ProductName, IsProduction))
    End Function

    Public Overridable Function GetExecutingFolder() As String Implements IPlatformHelper.GetExecutingFolder
        Dim strPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Cuts the path at the last backslash, so "C:\App\Main.dll" yields "C:\App" with no
        ' trailing separator.
        strPath = strPath.Substring(0, strPath.LastIndexOf("\"))
        Return strPath
    End Function

    Public Overridable Function GetDocumentsFolder(ProductName As String, IsProduction As Boolean) As String Implements IPlatformHelper.GetDocumentsFolder
        ' Unlike ApplicationDataFolder, this always uses the user's Documents folder and ignores
        ' any configured data folder.
        Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Tortenix\" & GetFileName(ProductName, IsProduction)
    End Function

    Public Overridable Function GetTempFolder() As String Implements IPlatformHelper.GetTempFolder
        Return IO.Path.GetTempPath()
    End Function

    Private Function GetFileName(ProductName As String, IsProduction As Boolean) As String
        ' Non-production builds get a "Staging" suffix, so staging and production data live in
        ' separate folders.
        If Not IsProduction Then
            Return ProductName & "Staging"
        Else
            Return ProductName
        End If
    End Function

    Public Sub ClipboardSave(Data As Object) Implements IPlatformHelper.ClipboardSave
        WPF_ClipboardSave(Data)
    End Sub

    Public Function ClipboardGet() As ClipboardContent Implements IPlatformHelper.ClipboardGet
        Return WPF_ClipboardGet()
    End Function

    Public Sub DisplayMessage(Title As String, Message As String) Implements IPlatformHelper.DisplayMessage
        WPF_DisplayMessage(Title, Message)
    End Sub

    Public Sub DisplayErrorMessage(Title As String, Message As String, Optional SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, Message, SetOwner)
    End Sub

    Public Sub DisplayErrorMessage(Title As String, ErrorContext As IErrorContext, Optional SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, ErrorContext, SetOwner)
    End Sub

    Public Sub DisplayErrorMessage(Title As String, ex As Exception, Optional SetOwner As Boolean = True) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, ex, SetOwner)
    End Sub

    Public Function Question(Title As String, Message As String) As Boolean Implements IPlatformHelper.Question
        Return WPF_Question(Title, Message)
    End Function

    Public Function Question(Title As String, Message As String, IncludeCancel As Boolean) As Integer Implements IPlatformHelper.Question
        Return WPF_Question(Title, Message, IncludeCancel)
    End Function

    Public Function QuestionAsync(Title As String, Message As String) As Task(Of Boolean) Implements IPlatformHelper.QuestionAsync
        ' Runs the dialog synchronously and wraps the answer in an already-completed task; the
        ' caller is blocked until the user answers.
        Return Task.FromResult(Of Boolean)(Question(Title, Message))
    End Function

    Public Function QuestionAsync(Title As String, Message As String, IncludeCancel As Boolean) As Task(Of Integer) Implements IPlatformHelper.QuestionAsync
        Return Task.FromResult(Of Integer)(Question(Title, Message, IncludeCancel))
    End Function

    Public Function GetResourceImage(ResourceName As String) As Object Implements IPlatformHelper.GetResourceImage
        Dim BitmapImage As New BitmapImage

        ' The resource name is prefixed with the calling assembly's name, so the image must be
        ' embedded in the assembly that calls this method, not in this one.
        Dim assembly = System.Reflection.Assembly.GetCallingAssembly
        Using imageStream As Stream = assembly.GetManifestResourceStream(assembly.GetName.Name & "." & ResourceName)
            BitmapImage.BeginInit()
            BitmapImage.StreamSource = imageStream
            ' OnLoad decodes the whole image during EndInit, which lets the stream be disposed
            ' when the Using block ends.
            BitmapImage.CacheOption = BitmapCacheOption.OnLoad
            BitmapImage.EndInit()
            ' Freezing makes the bitmap read-only and usable from threads other than the one that
            ' created it.
            BitmapImage.Freeze()
        End Using

        Return BitmapImage
    End Function


    Public Function GetImageSourceFromDataArray(DataArray() As Byte) As Object Implements IPlatformHelper.GetImageSourceFromDataArray
        Dim BitmapImage As New BitmapImage

        BitmapImage.BeginInit()
        ' The MemoryStream is read fully during EndInit because of OnLoad, so the returned image
        ' no longer depends on it.
        BitmapImage.StreamSource = New MemoryStream(DataArray)
        BitmapImage.CacheOption = BitmapCacheOption.OnLoad
        BitmapImage.EndInit()
        BitmapImage.Freeze()

        Return BitmapImage
    End Function

    Public Sub ForceShutdown() Implements IPlatformHelper.ForceShutdown
        System.Windows.Application.Current.Shutdown()
    End Sub

    Public Sub InvokeUI(Action As Action) Implements IPlatformHelper.InvokeUI
        ' Invoke is synchronous: the caller waits until the action has run on the UI thread, and
        ' exceptions from the action surface here.
        System.Windows.Application.Current.Dispatcher.Invoke(Sub() Action())
    End Sub

    ''' <summary>
    ''' The form the V5 start calls. This helper serves Xperios, whose settings file LoadConfig() reads.
    ''' </summary>
    Public Sub LoadConfig(ProductName As String) Implements IPlatformHelper.LoadConfig
        ' ProductName is not used; the same settings file is loaded whatever product is passed,
        ' and the returned error context is dropped.
        LoadConfig()
    End Sub

    Public Function GetImageSource(MediaFile As Object) As Object Implements IPlatformHelper.GetImageSource
        Throw New NotImplementedException
    End Function

    Public Function GetImageStream(mediaFile As Object) As Object Implements IPlatformHelper.GetImageStream
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Lets the user pick a picture file. Nothing when the dialog is cancelled.
    ''' </summary>
    Public Function GetImageFromStorageAsync() As Task(Of StorageFile) Implements IPlatformHelper.GetImageFromStorageAsync
        Dim dlg As New Microsoft.Win32.OpenFileDialog With {.Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
        If Not dlg.ShowDialog() Then Return Task.FromResult(Of StorageFile)(Nothing)
        ' The extension is stored lowercase without its dot. For example, "Photo.JPG" gives
        ' FileType "jpg" and ContentType "image/jpeg", since only jpg is mapped to a different
        ' MIME subtype.
        Dim Extension = Path.GetExtension(dlg.FileName).TrimStart("."c).ToLower
        Return Task.FromResult(New StorageFile With {.FileType = Extension, .ContentType = "image/" & If(Extension = "jpg", "jpeg", Extension), .Content = File.ReadAllBytes(dlg.FileName)})
    End Function

    ''' <summary>
    ''' The desktop has no camera to take a picture with, so this answers as a cancelled capture does.
    ''' </summary>
    Public Function TakePictureAsync() As Task(Of Byte()) Implements IPlatformHelper.TakePictureAsync
        Return Task.FromResult(Of Byte())(Nothing)
    End Function

    ''' <summary>
    ''' Scales the picture down so that its JPEG comes to about 100000 bytes, the size above which callers resize.
    ''' </summary>
    Public Function ResizeImageAsync(Image() As Byte) As Task(Of Byte()) Implements IPlatformHelper.ResizeImageAsync
        Dim Source = BitmapFrame.Create(New MemoryStream(Image), BitmapCreateOptions.None, BitmapCacheOption.OnLoad)
        ' Pixel count, and roughly the encoded size, scale with the square of the side scale,
        ' hence the square root. For example, 400000 bytes gives sqrt(0.25) = 0.5, halving width
        ' and height. Input under 100000 bytes gives a scale above 1, such as 2 for 25000 bytes.
        Dim Scale = Math.Sqrt(100000 / Image.Length)
        Dim Encoder As New JpegBitmapEncoder With {.QualityLevel = 90}
        ' The same factor is applied on both axes, so the aspect ratio is kept; the result is
        ' encoded as JPEG at quality 90.
        Encoder.Frames.Add(BitmapFrame.Create(New TransformedBitmap(Source, New ScaleTransform(Scale, Scale))))
        Using Result As New MemoryStream
            Encoder.Save(Result)
            Return Task.FromResult(Result.ToArray)
        End Using
    End Function

    Public Function GetImageSourceFromPathGeomentry(Background As StandardColoursEnum, Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object Implements IPlatformHelper.GetImageSourceFromPathGeomentry
        ' The standard colour enum is turned into a brush by ResourceHelper, and that brush fills
        ' the background rectangle.
        Return GetPathImage(ResourceHelper.GetStdColourBrush(Background), Path, Width, Height, Scale)
    End Function

    Public Function GetImageSourceFromPathGeomentry(Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object Implements IPlatformHelper.GetImageSourceFromPathGeomentry
        Return GetPathImage(Brushes.Transparent, Path, Width, Height, Scale)
    End Function

    ''' <summary>
    ''' Draws the path markup in black, scaled, on a Width by Height background.
    ''' </summary>
    Private Function GetPathImage(Background As Brush, PathData As String, Width As Integer, Height As Integer, Scale As Single) As ImageSource
        Dim Drawing As New DrawingGroup
        ' The background rectangle fixes the drawing's bounds at Width by Height from the origin,
        ' even when the background is transparent.
        Drawing.Children.Add(New GeometryDrawing(Background, Nothing, New RectangleGeometry(New Rect(0, 0, Width, Height))))
        Dim Icon = Geometry.Parse(PathData)
        ' Scaling is about the origin (0,0). For example, a path spanning 0 to 70 with Scale 0.5
        ' fills the default 35 by 35 area; parts that still fall outside would widen the image
        ' bounds.
        Icon.Transform = New ScaleTransform(Scale, Scale)
        Drawing.Children.Add(New GeometryDrawing(Brushes.Black, Nothing, Icon))
        Dim Image As New DrawingImage(Drawing)
        ' Frozen so the image can be shared across threads and is not tracked for changes.
        Image.Freeze()
        Return Image
    End Function

    Public Function GetStdColour(StandardColour As StandardColoursEnum) As Object Implements IPlatformHelper.GetStdColour
        Return ResourceHelper.GetStdColourBrush(StandardColour)
    End Function

    ''' <summary>
    ''' Images of Tortenix.Core.WPF, the assembly of the shared dialogs and themes.
    ''' </summary>
    Public Function GetCoreResourceImage(ResourceName As String) As Object Implements IPlatformHelper.GetCoreResourceImage
        Dim BitmapImage As New BitmapImage
        ' The assembly is fixed by the winShowInformation type rather than by the caller, so this
        ' works from any calling assembly.
        Dim assembly = GetType(winShowInformation).Assembly
        Using imageStream As Stream = assembly.GetManifestResourceStream(assembly.GetName.Name & "." & ResourceName)
            BitmapImage.BeginInit()
            BitmapImage.StreamSource = imageStream
            BitmapImage.CacheOption = BitmapCacheOption.OnLoad
            BitmapImage.EndInit()
            BitmapImage.Freeze()
        End Using
        Return BitmapImage
    End Function

    Public Function GetZendevioAuthentication() As Object Implements IPlatformHelper.GetZendevioAuthentication
        ' Returns the object held by Bootstrapper unchanged, typed as Object so the interface
        ' needs no reference to its type.
        Return Bootstrapper.ZendevioAuthentication
    End Function

    Public Function GetTextFromScannerResult(Result As Object) As String Implements IPlatformHelper.GetTextFromScannerResult
        Throw New NotImplementedException
    End Function

    Public Function IsNetworkAvailable() As Boolean Implements IPlatformHelper.IsNetworkAvailable
        ' Reports only whether some network interface is up, not whether any particular server can
        ' be reached.
        Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable
    End Function

    Public Sub WPF_ClipboardSave(Data As Object)
        Try
            ' Clipboard access needs the UI thread; from any other thread the call re-runs itself
            ' there through a synchronous Invoke.
            If System.Windows.Application.Current.Dispatcher.CheckAccess Then
                System.Windows.Clipboard.SetDataObject(Data)
            Else
                ' Errors thrown inside the re-run are caught by its own Try, so nothing reaches
                ' the caller.
                System.Windows.Application.Current.Dispatcher.Invoke(Sub() WPF_ClipboardSave(Data))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function WPF_ClipboardGet() As ClipboardContent
        Dim ClpContent As New ClipboardContent
        ' When not on the UI thread, the call runs itself again through Invoke and returns that
        ' result; the local ClpContent is then discarded.
        If System.Windows.Application.Current.Dispatcher.CheckAccess Then
            Try
                ' Formats are tried in a fixed priority: audio, file list, image, then text as
                ' HTML, CSV, RTF, plain, Unicode and XAML, and finally the raw data object. Only
                ' the first match is returned, so HTML is preferred over plain text when both are
                ' present.
                If System.Windows.Clipboard.ContainsAudio Then
                    ClpContent.AudioStream = System.Windows.Clipboard.GetAudioStream
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Audio
                ElseIf System.Windows.Clipboard.ContainsFileDropList Then
                    ClpContent.FileList = New List(Of String)
                    For Each sFile In System.Windows.Clipboard.GetFileDropList
                        ClpContent.FileList.Add(sFile)
                    Next
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.FileList
                ElseIf System.Windows.Clipboard.ContainsImage Then
                    Dim MemImage As System.Windows.Media.Imaging.BitmapSource = System.Windows.Clipboard.GetImage
                    ' Clipboard images are re-encoded as JPEG at quality 100, so callers always
                    ' receive JPEG bytes whatever the original format.
                    Dim JpegEncoder As New System.Windows.Media.Imaging.JpegBitmapEncoder With {.QualityLevel = 100}
                    Using b As New MemoryStream
                        JpegEncoder.Frames.Add(BitmapFrame.Create(MemImage))
                        JpegEncoder.Save(b)
                        ClpContent.ImageByteArray = b.ToArray
                        b.Close()
                    End Using
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Image
                ElseIf System.Windows.Clipboard.ContainsText(System.Windows.TextDataFormat.Html) Then
                    ClpContent.Text = System.Windows.Clipboard.GetText(System.Windows.TextDataFormat.Html)
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Html
                ElseIf System.Windows.Clipboard.ContainsText(System.Windows.TextDataFormat.CommaSeparatedValue) Then
                    ClpContent.Text = System.Windows.Clipboard.GetText(System.Windows.TextDataFormat.CommaSeparatedValue)
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Csv
                ElseIf System.Windows.Clipboard.ContainsText(System.Windows.TextDataFormat.Rtf) Then
                    ClpContent.Text = System.Windows.Clipboard.GetText(System.Windows.TextDataFormat.Rtf)
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Rft
                ElseIf System.Windows.Clipboard.ContainsText(System.Windows.TextDataFormat.Text) Then
                    ClpContent.Text = System.Windows.Clipboard.GetText(System.Windows.TextDataFormat.Text)
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Txt
                ElseIf System.Windows.Clipboard.ContainsText(System.Windows.TextDataFormat.UnicodeText) Then
                    ClpContent.Text = System.Windows.Clipboard.GetText(System.Windows.TextDataFormat.UnicodeText)
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.UniCodeTxt
                ElseIf System.Windows.Clipboard.ContainsText(System.Windows.TextDataFormat.Xaml) Then
                    ClpContent.Text = System.Windows.Clipboard.GetText(System.Windows.TextDataFormat.Xaml)
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Xaml
                Else
                    ' Content in none of the listed formats is passed through as the clipboard's
                    ' data object for the caller to inspect.
                    ClpContent.DataObject = System.Windows.Clipboard.GetDataObject
                    ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.NonText
                End If

            Catch ex As Exception
                ' Failures are returned as an Error result carrying the exception message in Text
                ' instead of being thrown.
                ClpContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Error
                ClpContent.Text = ex.Message
            End Try
        Else
            Return System.Windows.Application.Current.Dispatcher.Invoke(Function() WPF_ClipboardGet())
        End If

        Return ClpContent
    End Function

    Public Sub WPF_DisplayMessage(Title As String, Message As String)
        If System.Windows.Application.Current Is Nothing Then
            MessageBox.Show(Message, Title)
            Return
        End If
        If System.Windows.Application.Current.Dispatcher.CheckAccess Then
            Dim win As New winShowInformation
            ' Owner is set only once the main window is loaded, because WPF refuses to use a
            ' window that has not yet been shown as an owner.
            If System.Windows.Application.Current.MainWindow IsNot Nothing AndAlso System.Windows.Application.Current.MainWindow.IsLoaded Then
                win.Owner = ActiveWindow()
            End If
            win.Display(Title, Message)
        Else
            System.Windows.Application.Current.Dispatcher.Invoke(Sub() WPF_DisplayMessage(Title, Message))
        End If
    End Sub

    Public Function WPF_Question(Title As String, Message As String) As Boolean
        If System.Windows.Application.Current Is Nothing Then
            Dim mbr = MessageBox.Show(Message, Title, MessageBoxButton.YesNo)
            Return mbr = MessageBoxResult.Yes
        End If
        If System.Windows.Application.Current.Dispatcher.CheckAccess Then
            Dim win As New winQuestion With {.Owner = ActiveWindow()}
            Return win.Display(Title, Message)
        Else
            Return System.Windows.Application.Current.Dispatcher.Invoke(Function() WPF_Question(Title, Message))
        End If
    End Function

    Public Function WPF_Question(Title As String, Message As String, IncludeCancel As Boolean) As Integer
        If System.Windows.Application.Current Is Nothing Then
            ' In the fallback, only Yes gives -1; both No and Cancel give 0.
            Return If(MessageBox.Show(Message, Title, MessageBoxButton.YesNoCancel) = MessageBoxResult.Yes, -1, 0)
        Else
            Try
                If System.Windows.Application.Current.Dispatcher.CheckAccess Then
                    Dim win As New winQuestion With {.Owner = ActiveWindow()}
                    Return win.Display(Title, Message, IncludeCancel)
                Else
                    Return System.Windows.Application.Current.Dispatcher.Invoke(Function() WPF_Question(Title, Message, IncludeCancel))
                End If
            Catch ex As Exception
                ' Any failure while showing the dialog returns -1, the same value the fallback
                ' uses for Yes.
                Return -1
            End Try
        End If
    End Function

    Public Sub WPF_DisplayErrorMessage(Title As String, Message As String, SetOwner As Boolean)
        If System.Windows.Application.Current Is Nothing Then
            ' Only the fallback MessageBox adds the build number to the title; the WPF windows
            ' receive the title unchanged.
            MessageBox.Show(Message, Title & $" (Build {TortenixBaseProxy.VersionNo})")
            Return
        End If
        If System.Windows.Application.Current.Dispatcher.CheckAccess Then
            Dim win As New winShowError
            If SetOwner Then
                win.Owner = ActiveWindow()
            End If
            win.Display(Title, Message)
        Else
            System.Windows.Application.Current.Dispatcher.Invoke(Sub() WPF_DisplayErrorMessage(Title, Message, SetOwner))
        End If
    End Sub

    Public Sub WPF_DisplayErrorMessage(Title As String, ErrorContext As IErrorContext, SetOwner As Boolean)
        If System.Windows.Application.Current Is Nothing Then
            MessageBox.Show(GetFullErrorMessage(ErrorContext) & vbCrLf & ErrorContext.AdditionalInformation, Title)
            Return
        End If

        If System.Windows.Application.Current.Dispatcher.CheckAccess Then


            If ErrorContext Is Nothing Then
                WPF_DisplayErrorMessage(Title, "Unknown Error", SetOwner)
                Return
            End If

            ' Fatal errors open the detailed window; non-fatal ones use the plain error window,
            ' and SetOwner is applied only to the detailed window.
            If ErrorContext.IsFatal Then
                Dim win As New winShowErrorDetailed
                If SetOwner Then
                    win.Owner = ActiveWindow()
                End If
                win.Display(Title, ErrorContext)
            Else
                Dim win As New winShowError
                win.Display(Title, ErrorContext)
            End If


        Else
            System.Windows.Application.Current.Dispatcher.Invoke(Sub() WPF_DisplayErrorMessage(Title, ErrorContext, SetOwner))
        End If
    End Sub

    Public Sub WPF_DisplayErrorMessage(Title As String, ex As Exception, SetOwner As Boolean)
        If System.Windows.Application.Current Is Nothing Then
            MessageBox.Show(GetFullErrorMessage(ex), Title)
            Return
        End If

        If System.Windows.Application.Current.Dispatcher.CheckAccess Then
            Dim win As New winShowError
            If SetOwner Then
                win.Owner = ActiveWindow()
            End If
            win.Display(Title, ex)
        Else
            System.Windows.Application.Current.Dispatcher.Invoke(Sub() WPF_DisplayErrorMessage(Title, ex, SetOwner))
        End If
    End Sub

    ''' <summary>
    ''' Appends each inner exception's message on a new line, recursing down the chain; for example,
    ''' "A" wrapping "B" gives "A" CRLF "B".
    ''' </summary>
    Private Function GetFullErrorMessage(Ex As Exception) As String
        Dim Message = Ex.Message
        If Ex.InnerException IsNot Nothing Then
            Message &= vbCrLf & GetFullErrorMessage(Ex.InnerException)
        End If
        Return Message
    End Function

    ''' <summary>
    ''' Same chaining as the Exception overload, following InnerErrorContext until it is Nothing.
    ''' </summary>
    Private Function GetFullErrorMessage(ErrorContext As IErrorContext) As String
        Dim Message = ErrorContext.Message
        If ErrorContext.InnerErrorContext IsNot Nothing Then
            Message &= vbCrLf & GetFullErrorMessage(ErrorContext.InnerErrorContext)
        End If
        Return Message
    End Function

    ''' <summary>
    ''' Picks the first window reporting IsActive, falling back to the main window when none is
    ''' active, so dialogs are owned by the window the user is in.
    ''' </summary>
    Private Function ActiveWindow() As Window

        For Each win As Window In System.Windows.Application.Current.Windows
            If win.IsActive Then
                Return win
            End If
        Next

        Return System.Windows.Application.Current.MainWindow
    End Function

End Class
