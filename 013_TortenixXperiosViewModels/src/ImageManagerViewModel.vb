' Lets the user pick one stored image for a parent view model by building a list of candidate
' images, letting the user step through them, and saving the chosen one. Candidates come from
' local files, from default-image records filtered by keyword, or from a Pixabay search that an AI
' query can condense and rank. Each candidate is cropped to ImageRatioWidth:ImageRatioHeight and
' capped at ImageMaxWidth before the user sees it. The chosen bytes pass from AvailableImages
' through CurrentImageIndex into EditImageData, and the selector's SaveAction copies them into
' ImageData. GetImageDataAsync and UpdateImageDataAsync read and write ImageData as a blob named
' by ImageFolder and ImageName under the current customer.
Imports System.ComponentModel
Imports System.IO
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.SDK
Imports System.Net.Http
Imports System.Text.Json
Imports VelneNor.SDKCore.Models.V1
Imports System.Data.SqlTypes

Public Class ImageManagerViewModel
    Inherits DialogViewModel
    Implements IImageManagerViewModel


    ''' <summary>
    ''' Compact JSON settings, used to serialise Pixabay hits into the ranking prompt so the prompt
    ''' text stays short.
    ''' </summary>
    Private ReadOnly options As New JsonSerializerOptions With {
        .WriteIndented = False
    }

    ''' <summary>
    ''' Sets the dialog title and parent, takes the root view model from the parent, then
    ''' initialises. ParentViewModel must be set before ImageData is assigned, because the ImageData
    ''' setter writes to it.
    ''' </summary>
    Public Sub New(Parent As IUpdateableViewModel)
        DialogName = XperiosLanguage.GetLanguageString("ImageManager", "Image Manager")
        ParentViewModel = Parent
        SetRootViewModel(Parent.RootViewModel)
        InitialiseViewModel()
    End Sub

    Private m_DefaultImageType As DefaultImageModel.DefaultImageTypeEnum = DefaultImageModel.DefaultImageTypeEnum.GroupImage
    Public Property DefaultImageType As DefaultImageModel.DefaultImageTypeEnum Implements IImageManagerViewModel.DefaultImageType
        Get
            Return m_DefaultImageType
        End Get
        Set(value As DefaultImageModel.DefaultImageTypeEnum)
            ' ChangePropertyValue only reports true when the value actually changes, so
            ' notifications are not raised for repeated assignments of the same type.
            If ChangePropertyValue(Of DefaultImageModel.DefaultImageTypeEnum)(m_DefaultImageType, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property ShowImageSelector_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ShowImageSelector_ToolTip", "Open Image Selector")
        End Get
    End Property

    Private m_ShowImageSelector As Boolean = False
    Public Property ShowImageSelector As Boolean
        Get
            Return m_ShowImageSelector
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowImageSelector, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_ShowImage As Boolean = True
    Public Property ShowImage As Boolean Implements IImageManagerViewModel.ShowImage
        Get
            Return m_ShowImage
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowImage, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property ImageSearchText_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ImageSearchText_Label", "Description")
        End Get
    End Property

    Private m_ImageSearchText As String = ""
    Public Property ImageSearchText As String Implements IImageManagerViewModel.ImageSearchText
        Get
            Return m_ImageSearchText
        End Get
        Set(value As String)
            ' AIImages_Visible is derived from this text, so it is re-notified here; otherwise the
            ' bound view would keep a stale visibility.
            If ChangePropertyValue(Of String)(m_ImageSearchText, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(AIImages_Visible))
            End If
        End Set
    End Property

    Public ReadOnly Property AIImages_Visible As Boolean
        Get
            ' Any non-empty text makes the AI controls visible, including text that is only
            ' spaces.
            Return ImageSearchText <> ""
        End Get
    End Property

    Public ReadOnly Property ImageData_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ImageData_Label", "Image")
        End Get
    End Property


    Private m_ImageFolder As String = "Media"
    Public Property ImageFolder As String Implements IImageManagerViewModel.ImageFolder
        Get
            Return m_ImageFolder
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_ImageFolder, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Blob name used together with ImageFolder and the current customer number when the image is
    ''' read, saved or deleted.
    ''' </summary>
    Public Property ImageName As String = "" Implements IImageManagerViewModel.ImageName

    ''' <summary>
    ''' Together with ImageRatioHeight this sets the crop ratio, 3:2 by default. In AddImage a width
    ''' of zero or less skips cropping, but the other paths always crop.
    ''' </summary>
    Public Property ImageRatioWidth As Integer = 3 Implements IImageManagerViewModel.ImageRatioWidth

    Public Property ImageRatioHeight As Integer = 2 Implements IImageManagerViewModel.ImageRatioHeight

    Public Property ImageMaxWidth As Integer = 600 Implements IImageManagerViewModel.ImageMaxWidth

    Private m_ImageData As Byte()
    Public Property ImageData As Byte() Implements IImageManagerViewModel.ImageData
        Get
            Return m_ImageData
        End Get
        Set(value As Byte())
            ' Any real change marks the parent as modified and flags ImageHasChanged, so the
            ' parent knows the blob must be written back. GetImageDataAsync writes the field
            ' directly to avoid this.
            If ChangePropertyValue(Of Byte())(m_ImageData, value) Then
                RaisePropertyChanged()
                ParentViewModel.Modified = True
                ImageHasChanged = True
            End If
        End Set
    End Property

    Private m_EditImageData As Byte()
    Public Property EditImageData As Byte()
        Get
            Return m_EditImageData
        End Get
        Set(value As Byte())
            ' Only this dialog's Modified flag is set here; the parent is not touched until
            ' SaveAction copies the edited bytes into ImageData.
            If ChangePropertyValue(Of Byte())(m_EditImageData, value) Then
                RaisePropertyChanged()
                Modified = True
            End If
        End Set
    End Property


    Private m_ImageHasChanged As Boolean = False
    Public Property ImageHasChanged As Boolean
        Get
            Return m_ImageHasChanged
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ImageHasChanged, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property AddImages_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AddImages_ToolTip", "Add Images")
        End Get
    End Property

    Public ReadOnly Property AIImages_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AIImages_ToolTip", "AI Images")
        End Get
    End Property

    Public ReadOnly Property ExitImageSelection_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ExitSelectImage_ToolTip", "Exit Select Image")
        End Get
    End Property

    Public ReadOnly Property SelectImage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectImage_ToolTip", "Select Image")
        End Get
    End Property

    ''' <summary>
    ''' Starts at -1, meaning no candidate is selected, so no crop happens until the user picks an
    ''' index of 0 or more.
    ''' </summary>
    Private m_CurrentImageIndex As Integer = -1
    Public Property CurrentImageIndex As Integer
        Get
            Return m_CurrentImageIndex
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_CurrentImageIndex, value) Then
                ' Selecting an index re-crops that candidate into EditImageData, which also sets
                ' Modified. The index must be within AvailableImages, or the list lookup throws.
                If CurrentImageIndex >= 0 Then
                    EditImageData = ImageFunctions.CropToAspectRatioAndConvertJPEG(ImageFunctions.CropOptionEnum.CentreTop, AvailableImages(CurrentImageIndex), ImageRatioWidth, ImageRatioHeight, ImageMaxWidth)
                End If
                RaisePropertyChanged(NameOf(CurrentImageIndex))
                ' Both arrow visibilities depend on the index, so they are re-notified every time
                ' the index changes.
                RaisePropertyChanged(NameOf(NextAvailableImage_Visible))
                RaisePropertyChanged(NameOf(PreviousAvailableImage_Visible))
            End If
        End Set
    End Property

    Public ReadOnly Property NextAvailableImage_Visible As Boolean
        Get
            ' Shows the next arrow while a later image exists. For example, with 5 images, index 3
            ' gives 3+1<5, so it is visible; index 4 gives 5<5, so it is hidden. It is false when
            ' there is no list.
            Return If(Me.AvailableImages IsNot Nothing, Me.CurrentImageIndex + 1 < AvailableImages.Count, False)
        End Get
    End Property

    Public ReadOnly Property PreviousAvailableImage_Visible As Boolean
        Get
            ' Shows the previous arrow only from index 1 upward, so it is hidden at index 0 and at
            ' the initial -1.
            Return If(Me.AvailableImages IsNot Nothing, Me.CurrentImageIndex > 0, False)
        End Get
    End Property


    Dim m_Assembly As Reflection.Assembly

    Private ReadOnly Property Assembly As Reflection.Assembly
        Get
            ' The executing assembly is looked up on the first read and cached in m_Assembly for
            ' later reads.
            If m_Assembly Is Nothing Then
                m_Assembly = Reflection.Assembly.GetExecutingAssembly
            End If
            Return m_Assembly
        End Get
    End Property

    Private m_CurrentCentreItem As Byte()
    Public Property CurrentCentreItem As Byte()
        Get
            Return m_CurrentCentreItem
        End Get
        Set(value As Byte())
            If ChangePropertyValue(Of Byte())(m_CurrentCentreItem, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_AvailableImages As List(Of Byte())
    Public Property AvailableImages As List(Of Byte())
        Get
            Return m_AvailableImages
        End Get
        Set(value As List(Of Byte()))
            ' Replacing the list clears CurrentCentreItem, since the old item may not belong to
            ' the new list. AddImage reads CurrentCentreItem against the list, so the two must
            ' stay in step.
            If ChangePropertyValue(Of List(Of Byte()))(m_AvailableImages, value) Then
                RaisePropertyChanged()
                CurrentCentreItem = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property NoImages_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NoImages_Label", "Please use Add or AI button to add some images")
        End Get
    End Property

    Public ReadOnly Property NoImages_Visible As Boolean
        Get
            ' A missing list and an empty list both count as having no images, so the prompt label
            ' shows in either case.
            Return If(AvailableImages Is Nothing, True, AvailableImages.Count = 0)
        End Get
    End Property


    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The list is cleared before the base adds its own items, so calling this again rebuilds
        ' the toolbar instead of adding duplicate buttons.
        ToolBarItems.Clear()
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' Each button's visibility is a lambda calling ShowToolBarTool, so it is re-evaluated
        ' against the current state whenever the toolbar refreshes.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddImage",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddImage_ToolTip", "Add Image"),
                                               .ButtonPath = "AddImage",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddImage")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "MatchDefaultImage",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("MatchDefaultImage", "Find Matching Default Images"),
                                               .ButtonPath = "MatchDefaultImage",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("MatchDefaultImage")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DefaultImage",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("DefaultImage_ToolTip", "Show Default Images"),
                                               .ButtonPath = "DefaultImage",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("DefaultImage")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PixaBayImages",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("PixaBayImages_ToolTip", "Add PixaBay Images"),
                                               .ButtonPath = "PixaBayImages",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("PixaBayImages")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AIImage",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("AIImage_ToolTip", "Use AI to find Images"),
                                               .ButtonPath = "AIImage",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("AIImage")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ClearImages",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("ClearImages_ToolTip", "Clear All Images"),
                                               .ButtonPath = "ClearImages",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ClearImages")})

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Decides button visibility for this dialog's own keys and hands any other key to the base
    ''' class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "AddImage"
                Return True
            Case "AIImage"
                Return ImageSearchText <> ""
            Case "DefaultImage", "MatchDefaultImage"
                ' Default-image buttons are hidden when this manager belongs to a
                ' DefaultImageViewModel, and when DefaultImageType has an underlying value of
                ' zero.
                Return Not TypeOf ParentViewModel Is DefaultImageViewModel AndAlso Me.DefaultImageType <> 0
            Case "PixaBayImages"
                Return ImageSearchText <> ""
            Case "ClearImages"
                ' Clearing is offered only when there is at least one candidate to clear.
                Return (Me.AvailableImages IsNot Nothing AndAlso Me.AvailableImages.Count > 0)
        End Select
        Return MyBase.ShowToolBarTool(ToolBarItemKey)
    End Function

    Private Sub PopoutImageSelector()
        ' Writes the backing field directly, so seeding the editor with the current image does not
        ' set Modified. The notification is then raised by hand so the view still refreshes.
        m_EditImageData = ImageData
        RaisePropertyChanged(NameOf(EditImageData))
        ' The selector view is loaded as a fly-in panel bound to this same view model, so the
        ' panel and the dialog share AvailableImages, CurrentImageIndex and EditImageData.
        Dim View = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucSelectImages", Me)
        Dim PanelVM = New DisplayPanelViewModel With {.View = View, .ViewModel = Me}
        ' Closing only hides the panel. Edits stay in EditImageData and never reach ImageData.
        CloseAction = Sub()
                          DisplayContainerViewModel.FlyinPanelShow = False
                      End Sub
        ' Saving goes through the ImageData setter, which marks the parent modified and sets
        ' ImageHasChanged before the panel is hidden.
        SaveAction = Sub()
                         ImageData = EditImageData

                         DisplayContainerViewModel.FlyinPanelShow = False
                     End Sub
        DisplayContainerViewModel.FlyinPanel = PanelVM
        DisplayContainerViewModel.FlyinPanelShow = True
        ToolbarCoordinator.RefreshToolbarInline()
    End Sub

    ''' <summary>
    ''' Reads the chosen files, crops each one when a ratio width is set, and puts them ahead of the
    ''' existing candidates.
    ''' </summary>
    Private Sub AddImage()
        'Select File
        Dim Result = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetFilesDialog("* .png;*.jpg;*.jpeg;*.gif;*.bmp;*.tiff)|*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tiff", "")
        Dim CurrentIndex As Integer = 0
        If CurrentCentreItem IsNot Nothing Then
            CurrentIndex = Me.AvailableImages.IndexOf(CurrentCentreItem)
        End If
        Dim NewImages = New List(Of Byte())
        ' The existing list is copied into a new one rather than changed in place. Assigning a new
        ' list makes the AvailableImages setter see a change and raise its notification.
        If AvailableImages IsNot Nothing Then NewImages.AddRange(AvailableImages)
        For Each Item In Result
            Dim ImageData = File.ReadAllBytes(Item.Key)
            If ImageRatioWidth > 0 Then
                ' Each file is inserted at position 0, so the last file read comes first. For
                ' example, files A then B followed by old images X and Y give B, A, X, Y.
                NewImages.Insert(0, ImageFunctions.CropToAspectRatioAndConvertJPEG(ImageFunctions.CropOptionEnum.CentreTop, ImageData, ImageRatioWidth, ImageRatioHeight, ImageMaxWidth))
            Else
                NewImages.Insert(0, ImageData)
            End If

        Next
        ' The setter clears CurrentCentreItem. NoImages_Visible and the toolbar are refreshed by
        ' hand because neither follows AvailableImages on its own.
        AvailableImages = NewImages
        RaisePropertyChanged(NameOf(NoImages_Visible))
        ToolbarCoordinator.RefreshToolbarInline()
    End Sub

    ''' <summary>
    ''' Shape of one AI-ranked result. The property names match the JSON keys that
    ''' BuildRankingPrompt asks for, because the default System.Text.Json deserialisation matches
    ''' names case-sensitively.
    ''' </summary>
    Private Class RankedImageResult
        Public Property Id As Integer
        Public Property ImageURL As String
        Public Property Reason As String
    End Class


    Private Shared ReadOnly separator As String() = {" "}

    ''' <summary>
    ''' Splits free text into lowercase keywords, treating commas, slashes and hyphens as spaces and
    ''' dropping empty pieces. For example, "Jazz-Dance, Piano/Guitar" becomes "Jazz Dance  Piano
    ''' Guitar", and then jazz, dance, piano, guitar.
    ''' </summary>
    Public Shared Function SplitKeywords(ByVal input As String) As List(Of String)
        Dim words = input _
        .Replace(",", " ") _
        .Replace("/", " ") _
        .Replace("-", " ") _
        .Split(separator, StringSplitOptions.RemoveEmptyEntries)

        Return words _
        .Select(Function(k) k.Trim().ToLower()) _
        .ToList()
    End Function

    ''' <summary>
    ''' Appends default images of the current DefaultImageType to the candidates. For "DefaultImage"
    ''' every record is loaded; for "MatchDefaultImage" only records whose name shares at least one
    ''' keyword with the search text are loaded.
    ''' </summary>
    Private Async Function GetDefaultImagesAsync(Param As String) As Task(Of ServerReplyContext)
        Dim TenantID As New Guid("00000000-0000-0000-0000-000000000000")
        Dim AgentID As New Guid("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")
        Dim NewImages As New List(Of Byte())
        If AvailableImages IsNot Nothing Then NewImages.AddRange(AvailableImages)
        Using UOS As New UnitOfScreenUpdate(Me, "Loading Default Images - Please wait ....", 10, 2)

            Dim KeywordsString = ImageSearchText
            Dim Keywords As List(Of String)
            ' The AI condensing step runs only when matching and when the text holds a space. A
            ' single word is used as the keyword directly.
            If ImageSearchText.Contains(" "c) AndAlso Param = "MatchDefaultImage" Then
                'Condense Keywords to String
                Using Session As New QuerySession

                    Try
                        Session.CreateSession(TenantID, AgentID, CurrentCustomerModel.CustomerNo, Guid.Empty, Guid.Empty)

                        ' This local ImageSearchText hides the property and holds the AI reply.
                        ' The prompt itself embeds the property through Me.ImageSearchText.
                        Dim ImageSearchText = Await Session.QueryAsync($"Extract up to 3 key visual elements from the following description. Return only concrete image search friendly keywords and find the subject Items for example a Musical Item, a Dance term, a Genre. Avoid abstract concepts. Output as a comma separated list. Description: {Me.ImageSearchText}")
                        KeywordsString = ImageSearchText.PlainContent
                    Catch ex As Exception
                        Dim X As New ServerReplyContext
                        X.SetError("AI Image - Get Keywords", ex.Message)
                        ' A failed AI query returns straight away with the error, before
                        ' AvailableImages is touched, so the existing candidates stay unchanged.
                        Return X
                    End Try
                End Using
            End If

            ' Keywords are lowercased here, and record names are lowercased the same way further
            ' down, so matching ignores case.
            Keywords = ImageManagerViewModel.SplitKeywords(KeywordsString)

            Using DefaultImageProxy = New DefaultImageProxy
                'Defauts
                Dim DefaultImageListReply = Await DefaultImageProxy.GetDefaultImageModelListByDefaultImageTypeAsync(Me.DefaultImageType)
                If Not DefaultImageListReply.Success Then
                    Return DefaultImageListReply
                End If
                ' The progress total is resized to one step per record plus five, to match the
                ' IncrementProgress call made for every record.
                UpdateStages = DefaultImageListReply.ModelList.Count + 5

                For Each DefaultImageRecord In DefaultImageListReply.ModelList 'Get images from Azure

                    UOS.IncrementProgress(1)
                    ' Both sides go through SplitKeywords. For example, a record named "Ballet
                    ' Shoes" gives ballet and shoes, and the keywords ballet and tutu share
                    ' ballet, so that record is loaded. For any other Param the keyword test is
                    ' skipped.
                    If ImageManagerViewModel.SplitKeywords(DefaultImageRecord.DefaultImageName).Intersect(Keywords).ToArray.Any OrElse Param <> "MatchDefaultImage" Then
                        Try
                            Dim Reply = Await New AzureBlobManagerProxy().ReadByteArrayAsync(AzureStoreAccountEnum.xperiosstorage, 100001, "Media/DefaultImage", DefaultImageRecord.DefaultImage.ToString)
                            ' A reply without success is skipped silently. An exception shows an
                            ' error and moves on, so one bad record does not stop the rest.
                            If Reply.Success Then
                                NewImages.Add(Reply.ReplyObject)
                            End If
                        Catch ex As Exception
                            BaseViewModel.DisplayErrorMessage("Get Image", ex.Message, True)
                        End Try
                    End If
                Next
            End Using
        End Using
        ' The list is assigned only after both Using blocks have closed, so the progress display
        ' ends before the new candidates are shown.
        Me.AvailableImages = NewImages
        RaisePropertyChanged(NameOf(Me.NoImages_Visible))
        Me.ToolbarCoordinator.RefreshToolbarInline()
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Builds the ranking prompt. Doubled quotes and doubled braces in the interpolated string
    ''' become literal quotes and braces, giving the JSON sample the reply is expected to follow.
    ''' </summary>
    Private Shared Function BuildRankingPrompt(searchDescription As String, pixabayJson As String) As String

        Return $"You are an assistant that ranks images by semantic relevance.

I have an original description of what I am looking for:

""{searchDescription}""

Below is a list of Pixabay image results in JSON format:

{pixabayJson}

Your task:
1. Analyse the description and the list of images.
2. Rank all images by how well they match the description.
3. The images are used to represent performing arts education such as music and dance so rank those show children leaning above other images
4. Return ONLY the top 10 most relevant images.
5. For each image, return ONLY:
   - Id
   - LargeImageURL (or WebformatURL if LargeImageURL is missing)
   - A short explanation (max 1 sentence)

Return the final answer as a JSON array with this structure:

[
  {{
    ""Id"": 12345,
    ""ImageURL"": ""https://..."",
    ""Reason"": ""Short explanation""
  }}
]

Do not include any other text outside the JSON."
    End Function

    ''' <summary>
    ''' Sends each command key to its handler. Every handled key returns a successful
    ''' CommandReplyContext even when loading failed; the failure is reported only through
    ''' DisplayErrorMessage.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CType(Param, String)
            Case "ShowImageSelector"
                PopoutImageSelector()
                Return New CommandReplyContext(True)
            Case "AddImage"
                AddImage()
                Return New CommandReplyContext(True)
            Case "PixaBayImages"
                ' PixaBayImages and AIImage share GetImagesAsync, and the key passed in selects
                ' whether the AI ranking step runs.
                Dim Result = Await GetImagesAsync(CType(Param, String))
                If Result.Success = False Then
                    DisplayErrorMessage("PixaBay Images", CType(Result, ServerReplyContext).ErrorContext)
                End If
                Return New CommandReplyContext(True)
            Case "DefaultImage", "MatchDefaultImage"
                Dim Result = Await GetDefaultImagesAsync(CType(Param, String))
                If Result.Success = False Then
                    DisplayErrorMessage("Default Images", CType(Result, ServerReplyContext).ErrorContext)
                End If
                Return New CommandReplyContext(True)
            Case "AIImage"
                Dim Result = Await GetImagesAsync(CType(Param, String))
                If Result.Success = False Then
                    DisplayErrorMessage("AI Image", CType(Result, ServerReplyContext).ErrorContext)
                End If
                Return New CommandReplyContext(True)
            Case "ClearImages"
                ' Setting the list to Nothing, not to an empty list, still counts as no images for
                ' NoImages_Visible and hides the Clear button.
                Me.AvailableImages = Nothing
                RaisePropertyChanged(NameOf(NoImages_Visible))
                Me.ToolbarCoordinator.RefreshToolbarInline()
                Return New CommandReplyContext(True)
        End Select
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function

    ''' <summary>
    ''' Loads the stored image into the backing field. A missing or failed read leaves it as
    ''' Nothing, and ImageHasChanged is reset because the value now matches storage.
    ''' </summary>
    Public Async Function GetImageDataAsync() As Task Implements IImageManagerViewModel.GetImageDataAsync
        Try
            Dim Result = Await New AzureBlobManagerProxy().ReadByteArrayAsync(AzureStoreAccountEnum.xperiosstorage, CurrentCustomerModel.CustomerNo, Me.ImageFolder, Me.ImageName)
            If Result.Success Then
                ' Writing m_ImageData instead of ImageData keeps the parent from being marked
                ' modified by a plain load.
                m_ImageData = Result.ReplyObject
            Else
                m_ImageData = Nothing
            End If
            Me.ImageHasChanged = False
            RaisePropertyChanged(NameOf(ImageData))
        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Get Image", ex.Message, True)
        End Try
    End Function

    ''' <summary>
    ''' Writes ImageData back to storage, deleting the blob when ImageData is Nothing and otherwise
    ''' overwriting it as image/jpeg. Only exceptions set an error on the returned reply.
    ''' </summary>
    Public Async Function UpdateImageDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Try
            Dim AzureProxy As New AzureBlobManagerProxy
            If Me.ImageData Is Nothing Then
                Dim DeleteReply = Await AzureProxy.DeleteBlobAsync(AzureStoreAccountEnum.xperiosstorage, CurrentCustomerModel.CustomerNo, Me.ImageFolder, Me.ImageName)
            Else
                Dim SaveReply = Await AzureProxy.SaveByteArrayAsync(AzureStoreAccountEnum.xperiosstorage, CurrentCustomerModel.CustomerNo, Me.ImageFolder, Me.ImageName, Me.ImageData, "image/jpeg", BlobCreateOptionEnum.Overwrite)
            End If
        Catch ex As Exception
            Reply.SetError("Update Image", ex.Message)
        End Try
        Return Reply
    End Function

    ''' <summary>
    ''' Fetches up to 20 Pixabay hits for the search text, ranks them with AI when MenuOption is
    ''' "AIImage", downloads them and appends them to the candidates.
    ''' </summary>
    Private Async Function GetImagesAsync(MenuOption As String) As Task(Of ServerReplyContext)

        Dim TenantID As New Guid("00000000-0000-0000-0000-000000000000")
        Dim AgentID As New Guid("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")
        Dim Reply As New ServerReplyContext

        ' The AI path is given fewer progress stages than the plain path, because it downloads at
        ' most the ten ranked images instead of every hit.
        Using UOS As New UnitOfScreenUpdate(Me, "Finding Images - Please wait ....", If(MenuOption = "AIImage", 10, 25), 2)

            Dim ImageSearchText = ""
            ' Text that holds a space is condensed into keywords by the AI query; a single word is
            ' sent to Pixabay as it is.
            If Me.ImageSearchText.Contains(" "c) Then
                'Condense Keywords to String
                Using Session As New QuerySession

                    Try
                        Session.CreateSession(TenantID, AgentID, CurrentCustomerModel.CustomerNo, Guid.Empty, Guid.Empty)

                        Dim AIImageSearchText = Await Session.QueryAsync($"Extract up to 3 key visual elements from the following description. Return only concrete image search friendly keywords and find the subject Items for example a Musical Item, a Dance term, a Genre. Avoid abstract concepts. Output as a comma separated list. Description: {Me.ImageSearchText}")
                        ImageSearchText = AIImageSearchText.PlainContent
                    Catch ex As Exception
                        Reply.SetError("AI Image - Get Keywords", ex.Message)
                        ' Returning from inside the Using blocks still disposes the session and
                        ' the progress display.
                        Return Reply
                    End Try
                End Using
            Else
                ImageSearchText = Me.ImageSearchText
            End If

            UOS.IncrementProgress(1)
            Me.BusyContent = "Getting Images - Please wait ...."
            Dim PixabayReply = Await ImageFunctions.GetPixelBayImageListAsync(ImageSearchText, 20)
            If PixabayReply.Success = False Then
                ' A failed Pixabay reply is converted and returned before any download, so
                ' AvailableImages keeps its current contents.
                Return PixabayReply.ToServerReplyContext()
            End If

            If MenuOption = "AIImage" Then


                ' Convert to JSON
                Dim jsonArray = System.Text.Json.JsonSerializer.Serialize(
                PixabayReply.ReplyObject.Hits.Select(Function(h) New PixabayHitLite With {
                    .Id = h.Id,
                    .Tags = h.Tags,
                    .Type = h.Type,
                    .PreviewURL = h.PreviewURL,
                    .WebformatURL = h.WebformatURL,
                    .LargeImageURL = h.LargeImageURL
                }), options)

                UOS.IncrementProgress(1)
                Me.BusyContent = "Ranking Images - Please wait ...."
                ' The ranking is checked against the user's full description, not the condensed
                ' keywords used for the search.
                Dim prompt = ImageManagerViewModel.BuildRankingPrompt(Me.ImageSearchText, jsonArray)

                ' Query the AI model
                Dim RankedImages As List(Of RankedImageResult) = Nothing
                Using Session As New QuerySession
                    Try
                        Session.CreateSession(TenantID, AgentID, CurrentCustomerModel.CustomerNo, Guid.Empty, Guid.Empty)

                        Dim AIResponse = Await Session.QueryAsync(prompt)

                        ' The reply text must be a bare JSON array matching RankedImageResult. Any
                        ' parse error is caught below and returned as a ranking error.
                        RankedImages = System.Text.Json.JsonSerializer.Deserialize(Of List(Of RankedImageResult))(AIResponse.PlainContent)
                    Catch ex As Exception
                        Reply.SetError("AI Image - Rank Images", ex.Message)
                        Return Reply
                    End Try
                End Using

                Await LoadImagesAsync(UOS, RankedImages)
            Else

                Dim LiteImages = PixabayReply.ReplyObject.Hits.Select(Function(h) New RankedImageResult With {
                .Id = h.Id,
                .ImageURL = If(String.IsNullOrEmpty(h.LargeImageURL), h.WebformatURL, h.LargeImageURL),
                .Reason = ""
            }).ToList()
                Await LoadImagesAsync(UOS, LiteImages)
            End If

            UOS.IncrementProgress(1)
            Me.BusyContent = "Retuning Images - Please wait ...."

            RaisePropertyChanged(NameOf(NoImages_Visible))
            Me.ToolbarCoordinator.RefreshToolbarInline()
            Return Reply
        End Using

    End Function

    ''' <summary>
    ''' Downloads each image URL, crops it to the current ratio and width, and appends the results
    ''' after the existing candidates in ranked order.
    ''' </summary>
    Private Async Function LoadImagesAsync(UOS As UnitOfScreenUpdate, Images As List(Of RankedImageResult)) As Task
        Dim NewImages As New List(Of Byte())
        If AvailableImages IsNot Nothing Then NewImages.AddRange(AvailableImages)
        Using WC = New HttpClient
            For Each ri In Images
                Dim d As Byte()
                Dim ei As Byte()
                ' Progress advances once for every entry, including entries whose download later
                ' fails, so the count matches the number of entries.
                UOS.IncrementProgress(1)
                'Ensure that a new Image Object is created for each iteration
                Try
                    ' A failed download or crop is caught and that image is skipped, so the
                    ' remaining images still load.
                    d = Await WC.GetByteArrayAsync(ri.ImageURL)
                    ei = ImageFunctions.CropToAspectRatioAndConvertJPEG(ImageFunctions.CropOptionEnum.CentreTop, d, Me.ImageRatioWidth, Me.ImageRatioHeight, Me.ImageMaxWidth)
                    NewImages.Add(ei)
                Catch ex As Exception

                End Try
            Next
        End Using
        ' Assigning a new list replaces the candidates in one step and clears CurrentCentreItem
        ' through the setter. The caller refreshes NoImages_Visible and the toolbar afterwards.
        Me.AvailableImages = NewImages
    End Function

End Class
