Imports Xunit
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class RecordCardImageTests

    ' Stands for 013's ImageManagerViewModel: it records the reads the card asks of it.
    Private Class ImageManagerSpy
        Implements IImageManagerViewModel
        Public Property DefaultImageType As DefaultImageModel.DefaultImageTypeEnum Implements IImageManagerViewModel.DefaultImageType
        Public Property ShowImage As Boolean = True Implements IImageManagerViewModel.ShowImage
        Public Property ImageSearchText As String = "" Implements IImageManagerViewModel.ImageSearchText
        Public Property ImageFolder As String = "Media" Implements IImageManagerViewModel.ImageFolder
        Public Property ImageName As String = "" Implements IImageManagerViewModel.ImageName
        Public Property ImageRatioWidth As Integer = 3 Implements IImageManagerViewModel.ImageRatioWidth
        Public Property ImageRatioHeight As Integer = 2 Implements IImageManagerViewModel.ImageRatioHeight
        Public Property ImageMaxWidth As Integer = 600 Implements IImageManagerViewModel.ImageMaxWidth
        Public Property ImageData As Byte() Implements IImageManagerViewModel.ImageData
        Public ReadNames As New List(Of String)
        Public Function GetImageDataAsync() As Task Implements IImageManagerViewModel.GetImageDataAsync
            ReadNames.Add(ImageFolder & "/" & ImageName)
            Return Task.CompletedTask
        End Function
    End Class

    Private Class ActivityCard
        Inherits RecordCardBaseViewModel(Of ActivityModel)
        Public Overrides Sub SetRecordID(ID As Guid)
            Me.ID = ID
        End Sub
        Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
            AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Activities)
            Return Await MyBase.InitialiseDataloadAsync()
        End Function
    End Class

    Public Sub New()
        Bootstrapper.Bind(Of Func(Of IUpdateableViewModel, IImageManagerViewModel))(Function(Parent) New ImageManagerSpy)
    End Sub

    ' A card's one image sits under Media/<model name>, is read under the record's ID with the
    ' record, and searches by the description the card gives it.
    <Fact>
    Public Async Function CardImageIsReadUnderRecordIDAndSearchesByDescription() As Task
        Dim Card As New ActivityCard
        Card.SetRecordID(New Guid("11111111-2222-3333-4444-555555555555"))

        Await Card.InitialiseDataloadAsync()
        Card.SetImageDescription("Piano lessons")
        Card.SetImageVisible(False)

        Dim Manager = CType(Card.ImageManagerViewModelList("Image"), ImageManagerSpy)
        Assert.Equal(DefaultImageModel.DefaultImageTypeEnum.ActivityImage, Manager.DefaultImageType)
        Assert.Equal({"Media/Activity/11111111-2222-3333-4444-555555555555"}, Manager.ReadNames)
        Assert.Equal("Piano lessons", Manager.ImageSearchText)
        Assert.False(Manager.ShowImage)
    End Function

    ' A new record has no ID yet, so there is no image to read.
    <Fact>
    Public Async Function NewRecordReadsNoImage() As Task
        Dim Card As New ActivityCard

        Await Card.InitialiseDataloadAsync()

        Assert.Empty(CType(Card.ImageManagerViewModelList("Image"), ImageManagerSpy).ReadNames)
    End Function

    ' Named images keep their own folder, blob name and shape (the configuration's logo and
    ' email header), and a later size change reaches them all.
    <Fact>
    Public Async Function NamedImagesKeepTheirFolderAndNameAndTakeNewSize() As Task
        Dim Card As New ActivityCard
        Card.AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Logo, "Logo", "Media", "Logo", -1, 2, 600)
        Card.AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Logo, "EmailTemplateHeaderImage", "Media", "EmailTemplateHeaderImage", -1, 2, 600)

        Await Card.InitialiseImagesAsync()
        Card.SetImageSizeAndRatio(400, 3, 2)

        Dim Logo = CType(Card.ImageManagerViewModelList("Logo"), ImageManagerSpy)
        Assert.Equal({"Media/Logo"}, Logo.ReadNames)
        Assert.Equal({"Media/EmailTemplateHeaderImage"}, CType(Card.ImageManagerViewModelList("EmailTemplateHeaderImage"), ImageManagerSpy).ReadNames)
        Assert.Equal({400, 3, 2}, {Logo.ImageMaxWidth, Logo.ImageRatioWidth, Logo.ImageRatioHeight})
    End Function

End Class
