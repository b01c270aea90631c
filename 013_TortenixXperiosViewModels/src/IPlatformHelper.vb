' Declares the services view models need from the host platform: configuration, per-product
' folders, image capture and conversion, message and question dialogs, clipboard, standard
' colours, shutdown, and handing work over through InvokeUI. Image members take and return Object,
' so this interface names no platform image type. Questions come in synchronous and Async pairs
' with matching arguments.
Imports Tortenix.Xperios.Core

Public Interface IPlatformHelper
    Function GetLastDeviceInput() As Date
    Function LoadConfig() As ServerReplyContext
    Sub DisplayConfigWindow()
    ReadOnly Property TortenixConfigViewModel As TortenixConfigViewModel
    ''' <summary>
    ''' ProductName and IsProduction are both inputs, so the same product can be given different
    ''' folders for production and non-production runs.
    ''' </summary>
    Function ApplicationDataFolder(ProductName As String, IsProduction As Boolean) As String
    Function GetDocumentsFolder(ProductName As String, IsProduction As Boolean) As String
    Function GetTempFolder() As String
    Function GetExecutingFolder() As String
    Function GetImageSource(MediaFile As Object) As Object
    Function GetImageStream(MediaFile As Object) As Object
    Function GetImageFromStorageAsync() As Task(Of StorageFile)
    Function TakePictureAsync() As Task(Of Byte())
    Sub DisplayMessage(Title As String, Message As String)
    ''' <summary>
    ''' Three overloads report an error from plain text, an IErrorContext or an Exception; SetOwner
    ''' defaults to True in each.
    ''' </summary>
    Sub DisplayErrorMessage(Title As String, Message As String, Optional SetOwner As Boolean = True)
    Sub DisplayErrorMessage(Title As String, ErrorContext As IErrorContext, Optional SetOwner As Boolean = True)
    Sub DisplayErrorMessage(Title As String, ex As Exception, Optional SetOwner As Boolean = True)
    Function Question(Title As String, Message As String) As Boolean
    Function QuestionAsync(Title As String, Message As String) As Task(Of Boolean)
    ''' <summary>
    ''' With IncludeCancel the answer is an Integer instead of a Boolean, leaving room for more than
    ''' two outcomes.
    ''' </summary>
    Function Question(Title As String, Message As String, IncludeCancel As Boolean) As Integer
    Function QuestionAsync(Title As String, Message As String, IncludeCancel As Boolean) As Task(Of Integer)
    Sub ClipboardSave(Data As Object)
    Function ClipboardGet() As ClipboardContent
    Function ResizeImageAsync(Image() As Byte) As Task(Of Byte())
    ''' <summary>
    ''' Width and Height default to 35 and Scale to 1, so a call with just a colour and Path asks
    ''' for a 35 by 35 image at scale 1; the next overload drops the background colour.
    ''' </summary>
    Function GetImageSourceFromPathGeomentry(Background As TortenixCoreEnums.StandardColoursEnum, Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object
    Function GetImageSourceFromPathGeomentry(Path As String, Optional Width As Integer = 35, Optional Height As Integer = 35, Optional Scale As Single = 1) As Object
    Function GetResourceImage(ResourceName As String) As Object
    Function GetImageSourceFromDataArray(DataArray() As Byte) As Object

    Function GetStdColour(StandardColour As TortenixCoreEnums.StandardColoursEnum) As Object
    Sub ForceShutdown()
    Sub InvokeUI(Action As Action)
End Interface
