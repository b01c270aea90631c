' Declares the platform services that view models call without knowing the host platform. These
' cover device input time, configuration, data, document, temp and executing folders, images,
' picture capture, message and question dialogs, the clipboard, colours, scanner text and a
' network check. Image and colour results are typed Object, so callers must cast them to whatever
' the implementing platform produces. Questions come in blocking and Task-returning pairs with the
' same arguments.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Microsoft.VisualBasic

Partial Public Interface IPlatformHelper
  Function GetLastDeviceInput() As DateTime
  Sub LoadConfig(ProductName As String)
  Sub DisplayConfigWindow()
  ReadOnly Property TortenixConfigViewModel As TortenixConfigViewModel
  ReadOnly Property WindowIcon As String
  ''' <summary>
  ''' Both folder lookups take the product name and a production flag, so one implementation can
  ''' return different folders per product and mode.
  ''' </summary>
  Function ApplicationDataFolder(ProductName As String, IsProduction As Boolean) As String
  Function GetDocumentsFolder(ProductName As String, IsProduction As Boolean) As String
  Function GetTempFolder() As String
  Function GetExecutingFolder() As String
  Function GetImageSource(MediaFile As Object) As Object
  Function GetImageStream(mediaFile As Object) As Object
  Function GetImageFromStorageAsync() As Task(Of StorageFile)
  Function TakePictureAsync() As Task(Of Byte())
  Sub DisplayMessage(Title As String, Message As String)
  Function Question(Title As String, Message As String) As Boolean
  Function QuestionAsync(Title As String, Message As String) As Task(Of Boolean)
  ''' <summary>
  ''' With IncludeCancel the answer widens from Boolean to Integer; the meaning of each integer
  ''' value is left to the implementation.
  ''' </summary>
  Function Question(Title As String, Message As String, IncludeCancel As Boolean) As Integer
  Function QuestionAsync(Title As String, Message As String, IncludeCancel As Boolean) As Task(Of Integer)
  Sub ClipboardSave(Data As Object)
  Function ClipboardGet() As ClipboardContent
  Function ResizeImageAsync(Image As Byte()) As Task(Of Byte())
  ''' <summary>
  ''' The two overloads differ only by the Background colour; without arguments the image is 35 by
  ''' 35 at scale 1.
  ''' </summary>
  Function GetImageSourceFromPathGeomentry(Background As StandardColoursEnum, Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object
  Function GetImageSourceFromPathGeomentry(Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object
  Function GetResourceImage(ResourceName As String) As Object 'Used to display images stored in source of product
  Function GetImageSourceFromDataArray(DataArray As Byte()) As Object
  Function GetStdColour(StandardColour As StandardColoursEnum) As Object
  Function GetZendevioAuthentication() As Object
  Function GetCoreResourceImage(ResourceName As String) As Object
  Function GetTextFromScannerResult(Result As Object) As String
  Function IsNetworkAvailable() As Boolean

End Interface
