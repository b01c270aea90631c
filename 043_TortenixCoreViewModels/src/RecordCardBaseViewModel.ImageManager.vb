Imports Tortenix.Xperios.Models

Partial Public MustInherit Class RecordCardBaseViewModel(Of T As IRecordCardBaseModel)

#Region "Image Managers"

    ''' <summary>
    ''' The card's image managers by name. A card with one image keeps it under "Image".
    ''' </summary>
    Public ReadOnly Property ImageManagerViewModelList As New Dictionary(Of String, IImageManagerViewModel)

    ''' <summary>
    ''' Adds an image manager, made through the Func bound in the Bootstrapper, under Name. Without
    ''' a folder the image is stored under "Media/" and the model's name (Media/Activity for
    ''' ActivityModel), and without an image name under the record's ID. A ratio of 0 or less keeps
    ''' the picture's own shape.
    ''' </summary>
    Public Sub AddImageManager(Optional DefaultImageType As DefaultImageModel.DefaultImageTypeEnum = DefaultImageModel.DefaultImageTypeEnum.None, Optional Name As String = "Image", Optional ImageFolder As String = "", Optional ImageName As String = "", Optional RatioWidth As Integer = 3, Optional RatioHeight As Integer = 2, Optional MaxWidth As Integer = 600)
        Dim Manager = Bootstrapper.Resolve(Of Func(Of IUpdateableViewModel, IImageManagerViewModel))().Invoke(Me)
        Manager.DefaultImageType = DefaultImageType
        Manager.ImageFolder = If(ImageFolder = "", "Media/" & GetType(T).Name.Replace("Model", ""), ImageFolder)
        Manager.ImageName = ImageName
        SetImageSizeAndRatio(Manager, MaxWidth, RatioWidth, RatioHeight)
        ImageManagerViewModelList(Name) = Manager
    End Sub

    ''' <summary>
    ''' Reads every image from storage. An image with no name takes the record's ID; a new record
    ''' with no ID yet reads nothing.
    ''' </summary>
    Public Async Function InitialiseImagesAsync() As Task(Of ServerReplyContext)
        For Each Manager In ImageManagerViewModelList.Values
            If Manager.ImageName = "" AndAlso ID <> Guid.Empty Then Manager.ImageName = ID.ToString
            If Manager.ImageName <> "" Then Await Manager.GetImageDataAsync()
        Next
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The description is the text the image managers search images for.
    ''' </summary>
    Public Sub SetImageDescription(Description As String)
        For Each Manager In ImageManagerViewModelList.Values
            Manager.ImageSearchText = Description
        Next
    End Sub

    ''' <summary>
    ''' The name the images are stored under, for a card that names them itself.
    ''' </summary>
    Public Sub SetImageName(ImageName As String)
        For Each Manager In ImageManagerViewModelList.Values
            Manager.ImageName = ImageName
        Next
    End Sub

    Public Sub SetImageVisible(Visible As Boolean)
        For Each Manager In ImageManagerViewModelList.Values
            Manager.ShowImage = Visible
        Next
    End Sub

    Public Sub SetImageSizeAndRatio(MaxWidth As Integer, RatioWidth As Integer, RatioHeight As Integer)
        For Each Manager In ImageManagerViewModelList.Values
            SetImageSizeAndRatio(Manager, MaxWidth, RatioWidth, RatioHeight)
        Next
    End Sub

    Private Shared Sub SetImageSizeAndRatio(Manager As IImageManagerViewModel, MaxWidth As Integer, RatioWidth As Integer, RatioHeight As Integer)
        Manager.ImageMaxWidth = MaxWidth
        Manager.ImageRatioWidth = RatioWidth
        Manager.ImageRatioHeight = RatioHeight
    End Sub

#End Region

End Class
