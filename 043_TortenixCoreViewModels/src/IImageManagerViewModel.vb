''' <summary>
''' One image of a record card: the image manager dialog (013's ImageManagerViewModel) that finds,
''' crops and stores it. The card makes it through the Bootstrapper and keeps it by name.
''' </summary>
Public Interface IImageManagerViewModel

    Property DefaultImageType As Global.Tortenix.Xperios.Models.DefaultImageModel.DefaultImageTypeEnum
    Property ShowImage As Boolean
    Property ImageSearchText As String
    Property ImageFolder As String
    Property ImageName As String
    Property ImageRatioWidth As Integer
    Property ImageRatioHeight As Integer
    Property ImageMaxWidth As Integer
    Property ImageData As Byte()
    Function GetImageDataAsync() As Task

End Interface
