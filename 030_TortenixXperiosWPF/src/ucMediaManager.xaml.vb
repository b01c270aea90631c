' Holds an editable image as an encoded byte array and shows it with a toolbar for loading from a
' file, exporting, rotating, flipping, shrinking, cropping and clearing. The bytes live in the
' MediaData dependency property, which can be set directly or copied from Source, and ImageSource
' decodes them lazily into a cached bitmap. Toolbar commands transform that bitmap and pass it to
' SaveBitmap, which re-encodes it in the format named by MediaType and writes it back to
' MediaData, so each edit starts the change cycle again. Cropping takes two steps: the select
' command shows a rectangle whose edges and corners the mouse command resizes, and the crop
' command maps that rectangle to pixel bounds.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Text.Json.Serialization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Microsoft.VisualBasic.FileIO
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports Microsoft.Win32


Partial Public Class ucMediaManager
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Names which edge or corner of the crop rectangle a mouse drag resizes; None means mouse
    ''' moves leave the rectangle alone.
    ''' </summary>
    Private Enum CropDirectionEnum
        None
        Top
        Bottom
        Left
        Right
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum


    ''' <summary>
    ''' Chosen in the RectangleSelected case when the mouse is pressed, read in the MouseMove case,
    ''' and reset to None on MouseUp or when a new crop area is selected.
    ''' </summary>
    Private CropDirection As CropDirectionEnum
    ''' <summary>
    ''' Mouse position at press time; every move works from the total offset since the press, not
    ''' from the previous move, so small steps don't add up.
    ''' </summary>
    Private OrgMousePos As Point
    ''' <summary>
    ''' Size of the crop rectangle at press time, the base that each MouseMove adds the drag offset
    ''' to or subtracts it from.
    ''' </summary>
    Private OrgCropRect As VisualSize
    Private m_ImageSource As BitmapSource                        ' Need to keep as a reference so Memory is not lost.

    ''' <summary>
    ''' Raised by hand for the plain properties (ImageSource, Filesize, ShowEditControls,
    ''' ShowCropRect, MediaType) so bindings re-read them, since those have no change notice of
    ''' their own.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged


    Public Shared ReadOnly MediaDataProperty As DependencyProperty
    Public Shared ReadOnly SourceProperty As DependencyProperty
    Public Shared ReadOnly MediaTypeProperty As DependencyProperty
    Public Shared ReadOnly EditModeProperty As DependencyProperty

    ''' <summary>
    ''' Registers the four dependency properties with their defaults: no bytes, no source, an empty
    ''' media type and edit mode off. Each callback is a shared method that forwards to an
    ''' overridable instance method.
    ''' </summary>
    Shared Sub New()
        MediaDataProperty = DependencyProperty.Register("MediaData", GetType(Byte()), GetType(ucMediaManager), New FrameworkPropertyMetadata(Nothing, New PropertyChangedCallback(AddressOf OnMediaDataChanged)))
        SourceProperty = DependencyProperty.Register("Source", GetType(Object), GetType(ucMediaManager), New FrameworkPropertyMetadata(Nothing, New PropertyChangedCallback(AddressOf OnSourceChanged)))
        MediaTypeProperty = DependencyProperty.Register("MediaType", GetType(String), GetType(ucMediaManager), New FrameworkPropertyMetadata("", New PropertyChangedCallback(AddressOf OnMediaTypeChanged)))
        EditModeProperty = DependencyProperty.Register("EditMode", GetType(Boolean), GetType(ucMediaManager), New FrameworkPropertyMetadata(False, New PropertyChangedCallback(AddressOf OnEditModeChanged)))


    End Sub


    Public Sub New()
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Encoded image bytes; the single store that ImageSource, Filesize, toolbar visibility and the
    ''' commands all read.
    ''' </summary>
    Public Property MediaData As Byte()
        Get
            Return GetValue(MediaDataProperty)
        End Get
        Set(value As Byte())
            SetValue(MediaDataProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this only when the stored value changes, and arrays compare by reference, so
    ''' assigning the same array again does nothing; each SaveBitmap call assigns a new array from
    ''' ToArray, so each edit triggers it.
    ''' </summary>
    Private Shared Sub OnMediaDataChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim oclass As ucMediaManager = CType(d, ucMediaManager)
        Dim oldMediaData As Byte() = e.OldValue
        Dim newMediaData As Byte() = oclass.MediaData
        oclass.OnMediaDataChanged(oldMediaData, newMediaData)
    End Sub

    ''' <summary>
    ''' The cache is dropped first so that bindings told to re-read ImageSource decode the new
    ''' bytes. The toolbar refresh follows because most buttons depend on whether there are bytes.
    ''' </summary>
    Protected Overridable Sub OnMediaDataChanged(oldMediaData As Byte(), newMediaData As Byte())
        m_ImageSource = Nothing
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ImageSource"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Filesize"))
        RefreshToobar()
    End Sub

    ''' <summary>
    ''' Second way in: whatever is assigned is copied into MediaData, so a binding can feed either
    ''' property.
    ''' </summary>
    Public Property Source As Object
        Get
            Return GetValue(SourceProperty)
        End Get
        Set(src As Object)
            SetValue(SourceProperty, src)
        End Set
    End Property

    Private Shared Sub OnSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim oclass As ucMediaManager = CType(d, ucMediaManager)
        Dim oldSrc As Byte() = e.OldValue
        Dim newSrc As Byte() = oclass.Source
        oclass.OnSourceChanged(oldSrc, newSrc)
    End Sub

    ''' <summary>
    ''' Assigning MediaData here also runs OnMediaDataChanged when the array differs, so the cache
    ''' reset, notices and toolbar refresh happen there as well as in the lines below.
    ''' </summary>
    Protected Overridable Sub OnSourceChanged(oldSource As Byte(), newSource As Byte())
        MediaData = newSource
        m_ImageSource = Nothing
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ImageSource"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Filesize"))
        RefreshToobar()
    End Sub


    ''' <summary>
    ''' Type text such as "image/png"; it picks the encoder in SaveBitmap and the suggested file
    ''' name in ExportMedia.
    ''' </summary>
    Public Property MediaType As String
        Get
            Return GetValue(MediaTypeProperty)
        End Get
        Set(src As String)
            SetValue(MediaTypeProperty, src)
        End Set
    End Property

    Private Shared Sub OnMediaTypeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim oclass As ucMediaManager = CType(d, ucMediaManager)
        Dim oldSrc As String = e.OldValue
        Dim newSrc As String = oclass.MediaType
        oclass.OnMediaTypeChanged(oldSrc, newSrc)
    End Sub

    ''' <summary>
    ''' Only notifies bindings; the stored bytes are not re-encoded when the type changes.
    ''' </summary>
    Protected Overridable Sub OnMediaTypeChanged(oldMediaType As String, newMediaType As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MediaType"))

    End Sub


    Public Property EditMode As Boolean
        Get
            Return GetValue(EditModeProperty)
        End Get
        Set(edMode As Boolean)
            SetValue(EditModeProperty, edMode)
        End Set
    End Property

    Private Shared Sub OnEditModeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim oclass As ucMediaManager = CType(d, ucMediaManager)
        Dim OldMode As Boolean = e.OldValue
        Dim NewMode As Boolean = oclass.EditMode
        oclass.OnEditModeChanged(OldMode, NewMode)
    End Sub

    ''' <summary>
    ''' Edit mode is part of the rule for every toolbar button except CropMedia, so each item's
    ''' visibility is re-evaluated along with the edit controls.
    ''' </summary>
    Protected Overridable Sub OnEditModeChanged(oldMediaData As Boolean, newMediaData As Boolean)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowEditControls"))
        For Each ToolBarItem As ToolBarItem In ToolBarItems
            ToolBarItem.SetVisibility()
        Next

    End Sub

    ''' <summary>
    ''' Hidden rather than Collapsed, so the edit controls keep their layout space when edit mode is
    ''' off.
    ''' </summary>
    Public ReadOnly Property ShowEditControls As Visibility
        Get
            If EditMode = True Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Get
    End Property

    ''' <summary>
    ''' Decodes MediaData on the first read after a change and caches the bitmap in m_ImageSource.
    ''' Bytes that fail to decode return Nothing and leave the cache empty, so each later read tries
    ''' again.
    ''' </summary>
    Public ReadOnly Property ImageSource As BitmapSource
        Get
            Try
                If m_ImageSource Is Nothing AndAlso MediaData IsNot Nothing Then
                    ' MemoryStream over an existing array wraps it rather than copying it; the
                    ' stream is handed to the bitmap and not disposed here.
                    Dim Stream As New MemoryStream(MediaData)
                    Dim ImgSrc As New BitmapImage
                    ImgSrc.BeginInit()
                    ImgSrc.StreamSource = Stream
                    ImgSrc.EndInit()
                    m_ImageSource = ImgSrc
                End If

                Return m_ImageSource

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Filled on Loaded; each item carries its key, tooltip, icon path and visibility rule.
    ''' </summary>
    Private _ToolBarItems As New ObservableCollection(Of ToolBarItem)
    Public ReadOnly Property ToolBarItems As ObservableCollection(Of ToolBarItem)
        Get
            Return _ToolBarItems
        End Get
    End Property

    ''' <summary>
    ''' Size rounded half up to whole KB: 1536 bytes gives 1.5 + 0.5 = 2, "(2 KB)", while 500 bytes
    ''' gives about 0.99 and shows "(0 KB)". No bytes gives an empty string.
    ''' </summary>
    Public ReadOnly Property Filesize As String
        Get
            If MediaData Is Nothing Then
                Return ""
            Else
                Return "(" & Fix(MediaData.Length / 1024 + 0.5) & " KB)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the crop rectangle, which doubles as the crop-mode flag: ShowToolBarTool swaps
    ''' SelectCropMedia for CropMedia while it is Visible. The setter does not refresh the toolbar,
    ''' so callers re-evaluate those two items themselves.
    ''' </summary>
    Private m_ShowCropRect As Visibility = Visibility.Hidden
    Public Property ShowCropRect As Visibility
        Get
            Return m_ShowCropRect
        End Get
        Set(value As Visibility)
            m_ShowCropRect = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowCropRect"))
        End Set
    End Property

    ''' <summary>
    ''' Raised only after a file is loaded through AddMedia; rotate, flip, shrink, crop and clear
    ''' change MediaData without raising it.
    ''' </summary>
    Public Event MediaUpdated(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Rebuilds the toolbar each time the control loads; clearing first keeps a repeated Loaded
    ''' from adding duplicates. Each item's visible action is a closure calling ShowToolBarTool with
    ''' the item's own key, so all visibility rules stay in that one function.
    ''' </summary>
    Private Sub ucMediaManager_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ToolBarItems.Clear()
        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "AddMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("OpenandInsertMedia_ToolTip", "Open and Insert Media"),
           .ButtonPath = "AddImage",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddMedia")
          })

        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "ExportMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("ExportMedia_ToolTip", "Export Media"),
           .ButtonPath = "ExportMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportMedia")
          })

        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "RotateMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("RotateMedia_ToolTip", "Rotate Media 90 degrees"),
           .ButtonPath = "RotateMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("RotateMedia")
          })

        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "FlipMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("FlipMedia_ToolTip", "Flip Media"),
           .ButtonPath = "FlipMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("FlipMedia")
          })

        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "ShrinkMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("ReduceMediaSize_ToolTip", "Reduce the Size of the Media by 25%"),
           .ButtonPath = "ShrinkMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShrinkMedia")
          })

        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "SelectCropMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("SelectCropArea_ToolTip", "Select Crop Area"),
           .ButtonPath = "SelectCropMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("SelectCropMedia")
          })

        ' Meant to take the place of SelectCropMedia while the crop rectangle is shown.
        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "CropMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("PerformCrop_ToolTip", "Perform Crop on Selected Area"),
           .ButtonPath = "CropMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("CropMedia")
          })

        ToolBarItems.Add(New ToolBarItem() With {
           .ToolBarItemKey = "ClearMedia",
           .ToolBarToolTip = TortenixLanguage.GetLanguageString("ClearMedia_ToolTip", "Clear Media"),
           .ButtonPath = "ClearMedia",
           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ClearMedia")
          })

        ' Applies the visibility rules now that the items exist, since property changes before
        ' Loaded found the collection empty.
        RefreshToobar()
    End Sub

    ''' <summary>
    ''' Asks every toolbar item to re-evaluate its visibility; called after each MediaData or Source
    ''' change and on load.
    ''' </summary>
    Private Sub RefreshToobar()
        For Each Tool As ToolBarItem In ToolBarItems
            Tool.SetVisibility()
        Next
    End Sub

    ''' <summary>
    ''' AddMedia needs only edit mode; the editing and export tools also need non-empty bytes, so a
    ''' zero-length array hides them. SelectCropMedia and CropMedia exclude each other on
    ''' ShowCropRect, and CropMedia ignores edit mode. An unknown key gets False.
    ''' </summary>
    Private Function ShowToolBarTool(ToolBarItemKey As String) As Boolean
        Dim result As Boolean = False

        Select Case ToolBarItemKey
            Case "AddMedia"
                If EditMode Then
                    result = True
                Else
                    result = False
                End If
            Case "RotateMedia", "ShrinkMedia", "FlipMedia", "ExportMedia", "ClearMedia"
                If EditMode AndAlso MediaData IsNot Nothing AndAlso MediaData.Length > 0 Then
                    result = True
                Else
                    result = False
                End If
            Case "SelectCropMedia"
                If ShowCropRect = Visibility.Visible Then
                    Return False
                End If
                If EditMode AndAlso MediaData IsNot Nothing AndAlso MediaData.Length > 0 Then
                    result = True
                Else
                    result = False
                End If
            Case "CropMedia"
                If ShowCropRect = Visibility.Visible Then
                    Return True
                Else
                    Return False
                End If
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Created once on first read, through the command factory resolved from Bootstrapper, then
    ''' reused, so bindings always get the same instance.
    ''' </summary>
    Private m_MenuBarButtonCommand As Object
    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            If m_MenuBarButtonCommand Is Nothing Then
                Dim icf As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = icf.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)
            End If

            Return m_MenuBarButtonCommand
        End Get
    End Property

    ''' <summary>
    ''' Always enabled; which buttons can be used is decided by toolbar visibility instead.
    ''' </summary>
    Private Function MenuBarButtonCommandCanExecute(Param As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The parameter is cast to a string and matched against the same keys the toolbar items use;
    ''' any other value matches no case and nothing happens.
    ''' </summary>
    Private Sub MenuBarButtonCommandExecute(Param As Object)
        Dim Button As String = Param

        Select Case Button

            Case "AddMedia"                                                                 ' Add Media from External source
                Dim OpenFileDialog As New OpenFileDialog
                OpenFileDialog.Filter = "Image files (*.png,*.jpeg,*.bmp)|*.png;*.jpg;*.jpeg;*.bmp"
                OpenFileDialog.FilterIndex = 1

                Dim DialogOK As Boolean? = OpenFileDialog.ShowDialog()

                ' A cancelled dialog returns False and skips loading.
                If DialogOK Then
                    ' The type comes from the file extension: "Photo.JPG" gives "image/jpg", which
                    ' SaveBitmap treats like "image/jpeg". It is set before the bytes, so the type
                    ' already matches when MediaData changes.
                    Me.MediaType = "image/" & System.IO.Path.GetExtension(OpenFileDialog.FileName).Substring(1).ToLowerInvariant()
                    Me.MediaData = File.ReadAllBytes(OpenFileDialog.FileName)
                    RaiseEvent MediaUpdated(Me, New EventArgs)
                End If

            Case "ExportMedia"
                Dim SaveFileDialog As New SaveFileDialog
                ' Strips the "image/" prefix to suggest a file name, so "image/png" suggests
                ' "image.png"; a shorter type, such as the empty default, falls back to
                ' "image.jpeg".
                If Me.MediaType.Length >= 6 Then
                    SaveFileDialog.FileName = "image." & Me.MediaType.Substring(6)
                Else
                    SaveFileDialog.FileName = "image.jpeg"
                End If

                SaveFileDialog.Filter = "jpeg files (*.jpeg)|*.jpeg|jpg files (*.jpg)|*.jpg|png files (*.png)|*.png|jpeg files (*.bmp)|*.bmp"
                SaveFileDialog.FilterIndex = 1

                Dim DialogOK As Boolean? = SaveFileDialog.ShowDialog()
                If DialogOK Then
                    ' The format follows the chosen extension, or MediaType when the extension is
                    ' not one of these. Only png, bmp, jpeg and jpg are written. Any other type
                    ' closes the dialog without creating a file.
                    Dim ExportType As String = "image/" & System.IO.Path.GetExtension(SaveFileDialog.FileName).TrimStart("."c).ToLowerInvariant()
                    If ExportType <> "image/png" AndAlso ExportType <> "image/bmp" AndAlso ExportType <> "image/jpeg" AndAlso ExportType <> "image/jpg" Then
                        ExportType = Me.MediaType
                    End If
                    Select Case ExportType
                        Case "image/png"
                            Dim BitmapEncoder As New PngBitmapEncoder()
                            ' Encodes the decoded bitmap, not the stored bytes, so even an export
                            ' in the stored format is a fresh encode.
                            BitmapEncoder.Frames.Add(BitmapFrame.Create(Me.ImageSource))
                            Using Stream = New FileStream(SaveFileDialog.FileName, FileMode.Create)
                                BitmapEncoder.Save(Stream)
                            End Using
                        Case "image/bmp"
                            Dim BitmapEncoder As New BmpBitmapEncoder()
                            BitmapEncoder.Frames.Add(BitmapFrame.Create(Me.ImageSource))
                            Using Stream = New FileStream(SaveFileDialog.FileName, FileMode.Create)
                                BitmapEncoder.Save(Stream)
                            End Using
                        Case "image/jpeg", "image/jpg"
                            Dim BitmapEncoder As New JpegBitmapEncoder()
                            BitmapEncoder.Frames.Add(BitmapFrame.Create(Me.ImageSource))
                            Using Stream = New FileStream(SaveFileDialog.FileName, FileMode.Create)
                                BitmapEncoder.Save(Stream)
                            End Using
                    End Select
                End If


            ' Each transform wraps the cached bitmap and hands it to SaveBitmap, which re-encodes
            ' it in the current MediaType; with JPEG every step is a new lossy compression.
            Case "RotateMedia"
                Dim TransformedBitmap As New TransformedBitmap()
                TransformedBitmap.BeginInit()
                TransformedBitmap.Source = Me.ImageSource
                ' Positive angles turn clockwise in WPF, and the result swaps width and height:
                ' 800x600 becomes 600x800.
                TransformedBitmap.Transform = New Media.RotateTransform(90)
                TransformedBitmap.EndInit()
                SaveBitmap(TransformedBitmap)

            Case "FlipMedia"
                Dim TransformedBitmap As New TransformedBitmap()
                TransformedBitmap.BeginInit()
                TransformedBitmap.Source = Me.ImageSource
                ' Scale -1 on X mirrors left to right; the size is unchanged.
                TransformedBitmap.Transform = New Media.ScaleTransform(-1, 1)
                TransformedBitmap.EndInit()
                SaveBitmap(TransformedBitmap)

            Case "ShrinkMedia"
                Dim TransformedBitmap As New TransformedBitmap()
                TransformedBitmap.BeginInit()
                TransformedBitmap.Source = Me.ImageSource
                ' Scales both sides to 75%: 800x600 becomes 600x450 pixels, about 56% of the pixel
                ' count.
                TransformedBitmap.Transform = New Media.ScaleTransform(0.75, 0.75)
                TransformedBitmap.EndInit()
                SaveBitmap(TransformedBitmap)

            Case "SelectCropMedia"
                ' Places a 200x200 rectangle near the top left of the canvas, in canvas units,
                ' whatever the image size, and clears any drag direction left from before.
                Canvas.SetLeft(Me.CropRect, 10)
                Canvas.SetTop(Me.CropRect, 10)
                Me.CropRect.Height = 200
                Me.CropRect.Width = 200
                ShowCropRect = Visibility.Visible

                CropDirection = CropDirectionEnum.None
                ' Because ShowCropRect's setter does not refresh the toolbar, the two crop buttons
                ' are re-evaluated here so they swap.
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "SelectCropMedia").FirstOrDefault().SetVisibility
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "CropMedia").FirstOrDefault().SetVisibility

            Case "CropMedia"
                ' ImageSource.Width cancels out, leaving PixelWidth divided by the displayed
                ' width: a 1600-pixel image shown 400 units wide gives 4. The same ratio is used
                ' for the vertical axis.
                Dim ScaleRatio As Double = (Me.ImageSource.Width / Me.MediaImage.ActualWidth * Me.ImageSource.PixelWidth / Me.ImageSource.Width)
                ' With that ratio, a rectangle at 10,10 sized 200x200 becomes pixels 40,40 sized
                ' 800x800. Each Double is narrowed to Integer by VB conversion, which rounds to
                ' the nearest value. The bounds are clipped to the bitmap's pixel size.
                Dim CropLeft As Integer = Math.Min(Math.Max(CInt(Canvas.GetLeft(Me.CropRect) * ScaleRatio), 0), Me.ImageSource.PixelWidth - 1)
                Dim CropTop As Integer = Math.Min(Math.Max(CInt(Canvas.GetTop(Me.CropRect) * ScaleRatio), 0), Me.ImageSource.PixelHeight - 1)
                ' Right and bottom are exclusive edges clipped to the bitmap size: with PixelWidth
                ' 1000, a right edge at 1200 becomes 1000.
                Dim CropRight As Integer = Math.Min(CInt((Canvas.GetLeft(Me.CropRect) + Me.CropRect.Width) * ScaleRatio), Me.ImageSource.PixelWidth)
                Dim CropBottom As Integer = Math.Min(CInt((Canvas.GetTop(Me.CropRect) + Me.CropRect.Height) * ScaleRatio), Me.ImageSource.PixelHeight)
                ' Width and height are held to at least 1 pixel, so a rectangle lying past the
                ' image edge yields a 1-pixel crop instead of a zero size.
                Dim sourceBounds As New Int32Rect(CropLeft,
                                                  CropTop,
                                                  Math.Max(CropRight - CropLeft, 1),
                                                  Math.Max(CropBottom - CropTop, 1))

                Dim CroppedBitmap As New CroppedBitmap(Me.ImageSource, sourceBounds)
                SaveBitmap(CroppedBitmap)

                ' SaveBitmap has already refreshed the toolbar through OnMediaDataChanged, but
                ' ShowCropRect changes after that, so the two crop buttons are re-evaluated again.
                Me.ShowCropRect = Visibility.Hidden
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "SelectCropMedia").FirstOrDefault().SetVisibility
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "CropMedia").FirstOrDefault().SetVisibility

            ' ShowCropRect is hidden before MediaData is set to Nothing, so the refresh that
            ' OnMediaDataChanged runs also hides CropMedia. MediaType is left as it was.
            Case "ClearMedia"
                Me.ShowCropRect = Visibility.Hidden
                Me.MediaData = Nothing
                m_ImageSource = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Re-encodes a bitmap in the format named by MediaType and stores the bytes in MediaData,
    ''' which drops the cache so the next ImageSource read decodes the new image. Any other type,
    ''' such as "image/gif", is encoded as JPEG.
    ''' </summary>
    Private Sub SaveBitmap(ImageSource As BitmapSource)
        Select Case Me.MediaType
            Case "image/png"
                Dim BitmapEncoder As New PngBitmapEncoder()
                BitmapEncoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using Stream As New MemoryStream()
                    BitmapEncoder.Save(Stream)
                    Me.MediaData = Stream.ToArray()
                End Using

            Case "image/bmp"
                Dim BitmapEncoder As New BmpBitmapEncoder()
                BitmapEncoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using Stream As New MemoryStream()
                    BitmapEncoder.Save(Stream)
                    Me.MediaData = Stream.ToArray()
                End Using

            Case "image/jpeg", "image/jpg"
                Dim BitmapEncoder As New JpegBitmapEncoder()
                BitmapEncoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using Stream As New MemoryStream()
                    BitmapEncoder.Save(Stream)
                    Me.MediaData = Stream.ToArray()
                End Using
            Case Else
                Dim BitmapEncoder As New JpegBitmapEncoder()
                BitmapEncoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using Stream As New MemoryStream()
                    BitmapEncoder.Save(Stream)
                    Me.MediaData = Stream.ToArray()
                End Using
                ' Set after the bytes so the type matches the JPEG data just stored; the type
                ' notice comes after the image and toolbar refresh.
                MediaType = "image/jpeg"

        End Select

    End Sub

    Private m_DesignExplorerClickCommand As Object
    ''' <summary>
    ''' Same one-time lazy creation as MenuBarButtonCommand; it receives the mouse gestures handled
    ''' below.
    ''' </summary>
    Public ReadOnly Property MouseCommand As Object
        Get
            If m_DesignExplorerClickCommand Is Nothing Then
                Dim icf As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DesignExplorerClickCommand = icf.CreateCommandInstance(AddressOf DesignExplorerClickCommandExecute, AddressOf DesignExplorerClickCommandCanExecute)
            End If

            Return m_DesignExplorerClickCommand
        End Get
    End Property

    Private Function DesignExplorerClickCommandCanExecute(Param As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The parameter carries a gesture name plus mouse X and Y. LeftClick leaves crop mode,
    ''' RectangleSelected starts a resize on the rectangle's border, MouseMove applies it and
    ''' MouseUp ends it.
    ''' </summary>
    Private Sub DesignExplorerClickCommandExecute(Param As Object)
        Dim MouseCmd As PassthroughKeyAndMouse = CType(Param, PassthroughKeyAndMouse)
        Dim Gesture = CType(Param, PassthroughKeyAndMouse).Gesture

        Select Case Gesture
            Case "LeftClick"
                Me.ShowCropRect = Visibility.Hidden
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "SelectCropMedia").FirstOrDefault().SetVisibility
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "CropMedia").FirstOrDefault().SetVisibility

            Case "RectangleSelected"
                ' Position is taken relative to MediaCanvas; this press position and the
                ' rectangle's size are the base for every later move.
                OrgMousePos = Mouse.GetPosition(Me.MediaCanvas)
                OrgCropRect = New VisualSize(Me.CropRect.Width, Me.CropRect.Height)
                ' Edges count within 2 units of the border: with left 10 and width 200, a press at
                ' X 208 or more picks Right and at X 12 or less picks Left. A press away from
                ' every edge leaves CropDirection unchanged, normally None after MouseUp.
                If OrgMousePos.X >= Canvas.GetLeft(CropRect) + Me.CropRect.ActualWidth - 2 Then
                    CropDirection = CropDirectionEnum.Right
                ElseIf OrgMousePos.X <= Canvas.GetLeft(CropRect) + 2 Then
                    CropDirection = CropDirectionEnum.Left
                End If
                If OrgMousePos.Y >= Canvas.GetTop(CropRect) + Me.CropRect.ActualHeight - 2 Then
                    CropDirection = CropDirectionEnum.Bottom
                ElseIf OrgMousePos.Y <= Canvas.GetTop(CropRect) + 2 Then
                    CropDirection = CropDirectionEnum.Top
                End If
                ' Corners use a wider 4-unit band and are tested last, so they override the edge
                ' choice: with the rectangle at 10,10, a press at X 12, Y 13 picks TopLeft.
                If (OrgMousePos.X <= Canvas.GetLeft(CropRect) + 4) And (OrgMousePos.Y <= Canvas.GetTop(CropRect) + 4) Then
                    CropDirection = CropDirectionEnum.TopLeft
                ElseIf (OrgMousePos.X >= Canvas.GetLeft(CropRect) + Me.CropRect.ActualWidth - 4) And (OrgMousePos.Y <= Canvas.GetTop(CropRect) + 4) Then
                    CropDirection = CropDirectionEnum.TopRight
                ElseIf (OrgMousePos.X <= Canvas.GetLeft(CropRect) + 4) And (OrgMousePos.Y >= Canvas.GetTop(CropRect) + Me.CropRect.ActualHeight - 4) Then
                    CropDirection = CropDirectionEnum.BottomLeft
                ElseIf (OrgMousePos.X >= Canvas.GetLeft(CropRect) + Me.CropRect.ActualWidth - 4) And (OrgMousePos.Y >= Canvas.GetTop(CropRect) + Me.CropRect.ActualHeight - 4) Then
                    CropDirection = CropDirectionEnum.BottomRight
                End If

            Case "MouseUp"
                ' Ends the resize; later moves leave the rectangle alone until the next press on
                ' its border.
                CropDirection = CropDirectionEnum.None

            ' A move is ignored if it would leave that side 10 units or less: with a saved height
            ' of 200 pressed at Y 10, moving the top to Y 195 gives 200 - 185 = 15 and applies,
            ' but Y 205 gives 5 and is skipped. Dragging the top or left edge also moves that edge
            ' to the mouse position.
            Case "MouseMove"
                Select Case CropDirection
                    Case CropDirectionEnum.Top
                        If OrgCropRect.Height - (MouseCmd.Y - OrgMousePos.Y) > 10 Then
                            Canvas.SetTop(CropRect, MouseCmd.Y)
                            CropRect.Height = OrgCropRect.Height - (MouseCmd.Y - OrgMousePos.Y)
                        End If
                    Case CropDirectionEnum.Bottom
                        If OrgCropRect.Height + (MouseCmd.Y - OrgMousePos.Y) > 10 Then
                            CropRect.Height = OrgCropRect.Height + (MouseCmd.Y - OrgMousePos.Y)
                        End If
                    Case CropDirectionEnum.Left
                        If OrgCropRect.Width - (MouseCmd.X - OrgMousePos.X) > 10 Then
                            Canvas.SetLeft(CropRect, MouseCmd.X)
                            CropRect.Width = OrgCropRect.Width - (MouseCmd.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.Right
                        If OrgCropRect.Width + (MouseCmd.X - OrgMousePos.X) > 10 Then
                            CropRect.Width = OrgCropRect.Width + (MouseCmd.X - OrgMousePos.X)
                        End If
                    ' Corner cases apply the vertical and horizontal rules separately, so one side
                    ' can stop at the minimum while the other keeps following the mouse.
                    Case CropDirectionEnum.TopLeft
                        If OrgCropRect.Height - (MouseCmd.Y - OrgMousePos.Y) > 10 Then
                            Canvas.SetTop(CropRect, MouseCmd.Y)
                            CropRect.Height = OrgCropRect.Height - (MouseCmd.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width - (MouseCmd.X - OrgMousePos.X) > 10 Then
                            Canvas.SetLeft(CropRect, MouseCmd.X)
                            CropRect.Width = OrgCropRect.Width - (MouseCmd.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.TopRight
                        If OrgCropRect.Height - (MouseCmd.Y - OrgMousePos.Y) > 10 Then
                            Canvas.SetTop(CropRect, MouseCmd.Y)
                            CropRect.Height = OrgCropRect.Height - (MouseCmd.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width + (MouseCmd.X - OrgMousePos.X) > 10 Then
                            CropRect.Width = OrgCropRect.Width + (MouseCmd.X - OrgMousePos.X)
                        End If

                    Case CropDirectionEnum.BottomLeft
                        If OrgCropRect.Height + (MouseCmd.Y - OrgMousePos.Y) > 10 Then
                            CropRect.Height = OrgCropRect.Height + (MouseCmd.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width - (MouseCmd.X - OrgMousePos.X) > 10 Then
                            Canvas.SetLeft(CropRect, MouseCmd.X)
                            CropRect.Width = OrgCropRect.Width - (MouseCmd.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.BottomRight
                        If OrgCropRect.Height + (MouseCmd.Y - OrgMousePos.Y) > 10 Then
                            CropRect.Height = OrgCropRect.Height + (MouseCmd.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width + (MouseCmd.X - OrgMousePos.X) > 10 Then
                            CropRect.Width = OrgCropRect.Width + (MouseCmd.X - OrgMousePos.X)
                        End If
                End Select
        End Select

    End Sub
End Class
