' A WPF user control that shows an image held as a byte array and lets the user replace, export,
' rotate, flip, shrink, crop or clear it. The bytes live in the MediaData dependency property, and
' its MIME-style MediaType string picks the encoder. ImageSource decodes the bytes lazily and
' caches the result until MediaData changes. Toolbar buttons send their key string to
' MenuBarButtonCommand; edits build a transformed bitmap from ImageSource, and SaveBitmap
' re-encodes it back into MediaData. Mouse gestures arrive through MouseCommand and move or resize
' the CropRect overlay, which the crop step maps onto image pixels.
Imports System.ComponentModel
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Infragistics.Windows.Controls
Imports Infragistics.Windows.DataPresenter
Imports Microsoft.Win32
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WindowsManager
Imports System.Windows.Media.Imaging
Imports System.Windows.Media

Partial Public Class ucMediaManager
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region " Dependency Properties "

    ''' <summary>
    ''' MediaData holds the encoded image bytes, and every edit in this control writes its result
    ''' back here; the change callback clears the decoded cache and refreshes the toolbar.
    ''' </summary>
    Public Shared ReadOnly MediaDataProperty As DependencyProperty = DependencyProperty.Register("MediaData", GetType(Byte()), GetType(ucMediaManager), New FrameworkPropertyMetadata(Nothing, New PropertyChangedCallback(AddressOf OnMediaDataChanged)))

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Event MediaUpdated(ByVal sender As Object, ByVal e As EventArgs)

    Public Property MediaData() As Byte()
        Get
            Return GetValue(MediaDataProperty)
        End Get
        Set(ByVal value As Byte())
            SetValue(MediaDataProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF invokes this shared callback only when the stored value actually changes, so assigning
    ''' the same array again has no effect; it forwards to the overridable instance handler.
    ''' </summary>
    Private Shared Sub OnMediaDataChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucMD As ucMediaManager = CType(d, ucMediaManager)
        ucMD.OnMediaDataChanged(e.OldValue, ucMD.MediaData)
    End Sub

    ''' <summary>
    ''' Any new byte array, including Nothing, drops the cached bitmap and tells bindings to re-read
    ''' ImageSource and Filesize; the toolbar is then refreshed so that image-dependent buttons
    ''' appear or disappear.
    ''' </summary>
    Protected Overridable Sub OnMediaDataChanged(ByVal oldMediaData As Byte(), ByVal newMediaData As Byte())
        m_ImageSource = Nothing
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ImageSource"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Filesize"))
        RefreshToobar()

    End Sub

    Public Shared ReadOnly SourceProperty As DependencyProperty = DependencyProperty.Register("Source", GetType(Object), GetType(ucMediaManager), New FrameworkPropertyMetadata(Nothing, New PropertyChangedCallback(AddressOf OnSourceChanged)))

    Public Property Source() As Object
        Get
            Return GetValue(SourceProperty)
        End Get
        Set(ByVal value As Object)
            SetValue(SourceProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Source is declared as Object, but the value is cast to Byte() here, so it must be a byte
    ''' array or Nothing, or the cast throws.
    ''' </summary>
    Private Shared Sub OnSourceChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucMD As ucMediaManager = CType(d, ucMediaManager)
        ucMD.OnSourceChanged(e.OldValue, CType(ucMD.Source, Byte()))
    End Sub

    ''' <summary>
    ''' Copying Source into MediaData also runs OnMediaDataChanged when the bytes differ, so the
    ''' cache reset and notifications below may happen twice; that is harmless because the cache is
    ''' simply rebuilt on the next read.
    ''' </summary>
    Protected Overridable Sub OnSourceChanged(ByVal oldSource As Byte(), ByVal newSource As Byte())
        MediaData = newSource
        m_ImageSource = Nothing
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ImageSource"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Filesize"))
        RefreshToobar()
    End Sub


    ''' <summary>
    ''' MediaType defaults to an empty string, which Export maps to "image.jpeg" and SaveBitmap
    ''' treats as the Case Else branch, switching it to "image/jpeg".
    ''' </summary>
    Public Shared ReadOnly MediaTypeProperty As DependencyProperty = DependencyProperty.Register("MediaType", GetType(String), GetType(ucMediaManager), New FrameworkPropertyMetadata("", New PropertyChangedCallback(AddressOf OnMediaTypeChanged)))

    Public Property MediaType() As String
        Get
            Return GetValue(MediaTypeProperty)
        End Get
        Set(ByVal value As String)
            SetValue(MediaTypeProperty, value)
        End Set
    End Property

    Private Shared Sub OnMediaTypeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucMD As ucMediaManager = CType(d, ucMediaManager)
        ucMD.OnMediaTypeChanged(e.OldValue, ucMD.MediaType)
    End Sub

    Protected Overridable Sub OnMediaTypeChanged(ByVal oldMediaType As String, ByVal newMediaType As String)
        ' The property change is also raised through INotifyPropertyChanged, for bindings that
        ' listen to this control's own notifications.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MediaType"))
    End Sub


    Public Shared ReadOnly EditModeProperty As DependencyProperty = DependencyProperty.Register("EditMode", GetType(Boolean), GetType(ucMediaManager), New FrameworkPropertyMetadata(False, New PropertyChangedCallback(AddressOf OnEditModeChanged)))

    Public Property EditMode() As Boolean
        Get
            Return GetValue(EditModeProperty)
        End Get
        Set(ByVal value As Boolean)
            SetValue(EditModeProperty, value)
        End Set
    End Property

    Private Shared Sub OnEditModeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucMD As ucMediaManager = CType(d, ucMediaManager)
        ucMD.OnEditModeChanged(e.OldValue, ucMD.EditMode)
    End Sub

    ''' <summary>
    ''' Changing edit mode re-evaluates every toolbar item, since each item's visibility callback
    ''' reads EditMode through ShowToolBarTool.
    ''' </summary>
    Protected Overridable Sub OnEditModeChanged(ByVal oldMediaData As Boolean, ByVal newMediaData As Boolean)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowEditControls"))
        For Each toolBarItem As ToolBarItem In ToolBarItems
            toolBarItem.SetVisibility()
        Next
    End Sub

    ''' <summary>
    ''' Collapsed rather than Hidden, so edit-only elements bound to this take no layout space in
    ''' read-only mode.
    ''' </summary>
    Public ReadOnly Property ShowEditControls As Visibility
        Get
            If EditMode Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Cache of the decoded MediaData; Nothing means not decoded yet, or decoding failed.
    ''' </summary>
    Private m_ImageSource As BitmapSource

    ''' <summary>
    ''' Decodes MediaData into a BitmapImage on first read after a change, then returns the cached
    ''' instance until OnMediaDataChanged or ClearMedia resets the field.
    ''' </summary>
    Public ReadOnly Property ImageSource As BitmapSource
        Get
            Try
                ' Skips decoding when no bytes are present, so an empty control yields Nothing
                ' without an exception.
                If m_ImageSource Is Nothing AndAlso MediaData IsNot Nothing Then
                    Dim ImageStream As MemoryStream = New MemoryStream(MediaData)
                    Dim image = New BitmapImage()
                    image.BeginInit()
                    image.StreamSource = ImageStream
                    image.EndInit()

                    m_ImageSource = image
                End If
                Return m_ImageSource
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Filled in the Loaded handler; each item's visibility is decided by ShowToolBarTool using the
    ''' item's own key.
    ''' </summary>
    Private _ToolBarItems As ObservableCollection(Of ToolBarItem) = New ObservableCollection(Of ToolBarItem)

    Public ReadOnly Property ToolBarItems As ObservableCollection(Of ToolBarItem)
        Get
            Return _ToolBarItems
        End Get
    End Property

    Public ReadOnly Property Filesize As String
        Get
            If MediaData Is Nothing Then
                Return ""
            Else
                ' Rounds to the nearest kilobyte by adding 0.5 before truncating: 1536 bytes gives
                ' 1.5 + 0.5 = 2, so "(2 KB)", while 1000 bytes gives about 1.48, so "(1 KB)". An
                ' empty array gives "(0 KB)".
                Return "(" & Fix(MediaData.Length / 1024 + 0.5) & " KB)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Drives the crop rectangle overlay and also decides which of the two crop buttons is offered;
    ''' it starts Hidden.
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

    Private Sub ucMediaManager_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Clearing first keeps a repeated Loaded event from adding a second set of buttons.
        ToolBarItems.Clear()
        ' Tooltip text comes from the language lookup by key, with English text passed alongside;
        ' each visibility lambda captures its own key for ShowToolBarTool.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("OpenandInsertMedia_ToolTip", "Open and Insert Media"), .ButtonPath = "AddMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExportMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("ExportMedia_ToolTip", "Export Media"), .ButtonPath = "ExportMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RotateMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("RotateMedia_ToolTip", "Rotate Media 90 degrees"), .ButtonPath = "RotateMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RotateMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "FlipMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("FlipMedia_ToolTip", "Flip Media"), .ButtonPath = "FlipMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("FlipMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShrinkMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("ReduceMediaSize_ToolTip", "Reduce the Size of the Media by 25%"), .ButtonPath = "ShrinkMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShrinkMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SelectCropMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("SelectCropArea_ToolTip", "Select Crop Area"), .ButtonPath = "SelectCropMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("SelectCropMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CropMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("PerformCrop_ToolTip", "Perform Crop on Selected Area"), .ButtonPath = "CropMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("CropMedia")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ClearMedia", .ToolBarToolTip = TortenixLanguage.GetLanguageString("ClearMedia_ToolTip", "Clear Media"), .ButtonPath = "ClearMedia", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ClearMedia")})

        RefreshToobar()
    End Sub

    ''' <summary>
    ''' Asks each toolbar item to update its visibility from its callback; called after any change
    ''' in data, edit mode or crop state.
    ''' </summary>
    Private Sub RefreshToobar()
        For Each toolBarItem As ToolBarItem In ToolBarItems
            toolBarItem.SetVisibility()
        Next
    End Sub

    ''' <summary>
    ''' Decides button visibility from EditMode, MediaData and ShowCropRect; any key not listed
    ''' falls through and returns False.
    ''' </summary>
    Private Function ShowToolBarTool(ToolBarItemKey As String) As Boolean
        Dim ShowTool As Boolean = False
        Select Case ToolBarItemKey
            Case "AddMedia"
                If EditMode Then
                    ShowTool = True
                Else
                    ShowTool = False
                End If
            ' Image-changing and export actions need edit mode plus a non-empty byte array; a
            ' zero-length array counts as no image.
            Case "RotateMedia", "ShrinkMedia", "FlipMedia", "ExportMedia", "ClearMedia"
                If EditMode AndAlso MediaData IsNot Nothing AndAlso MediaData.Length > 0 Then
                    ShowTool = True
                Else
                    ShowTool = False
                End If
            ' Select Crop is hidden while a crop rectangle is already shown, so Select Crop and
            ' Crop never appear together.
            Case "SelectCropMedia"
                If ShowCropRect = Visibility.Visible Then
                    Return False
                End If

                If EditMode AndAlso MediaData IsNot Nothing AndAlso MediaData.Length > 0 Then
                    ShowTool = True
                Else
                    ShowTool = False
                End If
            ' Crop depends only on the overlay being visible, without checking EditMode or
            ' MediaData.
            Case "CropMedia"
                If ShowCropRect = Visibility.Visible Then
                    Return True
                Else
                    Return False
                End If
        End Select

        Return ShowTool

    End Function


    Private m_MenuBarButtonCommand As Object
    ''' <summary>
    ''' Created on first access through the command factory resolved from Bootstrapper, then reused;
    ''' its parameter is the button key string.
    ''' </summary>
    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            If m_MenuBarButtonCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = commandFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return m_MenuBarButtonCommand
        End Get
    End Property

    ''' <summary>
    ''' Always enabled; whether an action applies is decided by button visibility and by the guard
    ''' in the execute handler.
    ''' </summary>
    Private Function MenuBarButtonCommandCanExecute(Param As Object) As Boolean
        Return True
    End Function

    Private Sub MenuBarButtonCommandExecute(Param As Object)
        Dim ButtonKey As String = CType(Param, String)
        ' Actions that read the decoded bitmap stop here when there is none (no data, or bytes
        ' that fail to decode); AddMedia, SelectCropMedia and ClearMedia do not need one.
        If ImageSource Is Nothing AndAlso (ButtonKey = "ExportMedia" OrElse ButtonKey = "RotateMedia" OrElse ButtonKey = "FlipMedia" OrElse ButtonKey = "ShrinkMedia" OrElse ButtonKey = "CropMedia") Then Return

        Select Case ButtonKey
            Case "AddMedia"

                ' The filter accepts png, jpg, jpeg and bmp files, which matches the types
                ' SaveBitmap and Export can encode.
                Dim op As New OpenFileDialog()
                op.Filter = "Image files (*.png,*.jpeg,*.bmp)|*.png;*.jpg;*.jpeg;*.bmp"
                op.FilterIndex = 1
                If op.ShowDialog() Then
                    ' MediaType comes from the file extension, lowercased without the dot:
                    ' "photo.JPG" becomes "image/jpg", which SaveBitmap and Export treat like
                    ' "image/jpeg".
                    Dim Extension As String = Path.GetExtension(op.FileName).Substring(1).ToLowerInvariant()
                    MediaType = "image/" & Extension
                    ' Setting MediaType before MediaData means the new type is already in place
                    ' when the bytes' change handler refreshes bindings and toolbar.
                    MediaData = File.ReadAllBytes(op.FileName)

                    ' Raised only here after loading a file; the edit actions change MediaData
                    ' without raising this event.
                    RaiseEvent MediaUpdated(Me, New EventArgs)
                End If

            Case "ExportMedia"
                Dim op As New SaveFileDialog
                ' Takes the suggested extension from after "image/": "image/png" suggests
                ' "image.png". Any type shorter than six characters, such as the empty default,
                ' suggests "image.jpeg".
                If MediaType.Length >= 6 Then
                    op.FileName = "image." & MediaType.Substring(6)
                Else
                    op.FileName = "image.jpeg"
                End If

                op.Filter = "jpeg files (*.jpeg)|*.jpeg|jpg files (*.jpg)|*.jpg|png files (*.png)|*.png|jpeg files (*.bmp)|*.bmp"
                op.FilterIndex = 1
                If op.ShowDialog() Then
                    ' The image is re-encoded from the decoded bitmap according to MediaType, not
                    ' the filter chosen in the dialog; a MediaType other than png, bmp, jpeg or
                    ' jpg matches no case, and nothing is written.
                    Select Case MediaType
                        Case "image/png"
                            Dim encoder As PngBitmapEncoder = New PngBitmapEncoder()
                            encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                            Using fs As FileStream = New FileStream(op.FileName, FileMode.Create)
                                encoder.Save(fs)
                            End Using

                        Case "image/bmp"
                            Dim encoder As BmpBitmapEncoder = New BmpBitmapEncoder()
                            encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                            Using fs As FileStream = New FileStream(op.FileName, FileMode.Create)
                                encoder.Save(fs)
                            End Using

                        Case "image/jpeg", "image/jpg"
                            Dim encoder As JpegBitmapEncoder = New JpegBitmapEncoder()
                            encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                            Using fs As FileStream = New FileStream(op.FileName, FileMode.Create)
                                encoder.Save(fs)
                            End Using
                    End Select
                End If
            Case "RotateMedia"
                ' Builds a 90-degree rotated view of the cached bitmap and re-encodes it into
                ' MediaData, which resets the cache so the next read decodes the rotated bytes.
                Dim t As TransformedBitmap = New TransformedBitmap
                t.BeginInit()
                t.Source = ImageSource
                t.Transform = New RotateTransform(90)
                t.EndInit()

                SaveBitmap(t)

            Case "FlipMedia"
                Dim t As TransformedBitmap = New TransformedBitmap
                t.BeginInit()
                t.Source = ImageSource
                ' A horizontal scale of -1 mirrors the image left to right, leaving the vertical
                ' axis unchanged.
                t.Transform = New ScaleTransform(-1, 1)
                t.EndInit()

                SaveBitmap(t)

            Case "ShrinkMedia"
                Dim t As TransformedBitmap = New TransformedBitmap
                t.BeginInit()
                t.Source = ImageSource
                ' Scales both axes by 0.75, so a 1000 x 800 pixel image becomes 750 x 600.
                t.Transform = New ScaleTransform(0.75, 0.75)
                t.EndInit()

                SaveBitmap(t)

            Case "SelectCropMedia"
                ' Places a 200 x 200 crop rectangle at (10, 10) on the canvas, shows it and clears
                ' any drag direction left over from an earlier gesture.
                Canvas.SetLeft(CropRect, 10)
                Canvas.SetTop(CropRect, 10)

                CropRect.Height = 200
                CropRect.Width = 200

                ShowCropRect = Visibility.Visible
                CropDirection = CropDirectionEnum.None
                ' Only the two crop buttons depend on ShowCropRect, so just those are refreshed:
                ' Select Crop hides and Crop appears.
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "SelectCropMedia").FirstOrDefault.SetVisibility()
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "CropMedia").FirstOrDefault.SetVisibility()
            Case "CropMedia"

                ' Scale from displayed units to image pixels; the Width terms cancel, leaving
                ' PixelWidth / ActualWidth. A 2000-pixel-wide image displayed 500 units wide gives
                ' 4.
                Dim realWidth As Double = ImageSource.Width / MediaImage.ActualWidth *
                    ImageSource.PixelWidth / ImageSource.Width

                ' The rectangle's canvas position and size are multiplied by that factor; with
                ' factor 4, a rectangle at (10, 10) sized 200 x 200 becomes pixel rectangle (40,
                ' 40, 800, 800). Height uses the width-based factor as well.
                Dim rect As Int32Rect = New Int32Rect((Canvas.GetLeft(CropRect) * realWidth),
                                                      (Canvas.GetTop(CropRect) * realWidth),
                                                      (CropRect.Width * realWidth),
                                                      (CropRect.Height * realWidth))
                ' Trims width and height so the rectangle ends at the bitmap edge; with a 2000 x
                ' 1000 image and Y = 40, a height of 1200 becomes 960.
                rect.Width = Math.Min(rect.Width, ImageSource.PixelWidth - rect.X)
                rect.Height = Math.Min(rect.Height, ImageSource.PixelHeight - rect.Y)

                ' The cropped bitmap is saved as the new MediaData, then the overlay is hidden and
                ' the crop buttons are swapped back.
                Dim c As CroppedBitmap = New CroppedBitmap(ImageSource, rect)
                SaveBitmap(c)
                ShowCropRect = Visibility.Hidden
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "SelectCropMedia").FirstOrDefault.SetVisibility()
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "CropMedia").FirstOrDefault.SetVisibility()

            Case "ClearMedia"
                ' Setting MediaData to Nothing runs the change handler, which notifies bindings
                ' and hides the image-dependent buttons.
                MediaData = Nothing
                m_ImageSource = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Re-encodes an edited bitmap into MediaData in the format given by MediaType; the parameter
    ''' shadows the ImageSource property, so inside this method ImageSource is the edited bitmap.
    ''' </summary>
    Private Sub SaveBitmap(ImageSource As BitmapSource)
        Select Case MediaType
            Case "image/png"
                Dim encoder As PngBitmapEncoder = New PngBitmapEncoder()
                encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using ms As MemoryStream = New MemoryStream()
                    encoder.Save(ms)
                    MediaData = ms.ToArray()
                End Using
            Case "image/bmp"
                Dim encoder As BmpBitmapEncoder = New BmpBitmapEncoder()
                encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using ms As MemoryStream = New MemoryStream()
                    encoder.Save(ms)
                    MediaData = ms.ToArray()
                End Using
            Case "image/jpeg", "image/jpg"
                Dim encoder As JpegBitmapEncoder = New JpegBitmapEncoder()
                encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using ms As MemoryStream = New MemoryStream()
                    encoder.Save(ms)
                    MediaData = ms.ToArray()
                End Using
            ' Any unrecognised or empty MediaType is saved as JPEG, and MediaType is then set to
            ' match.
            Case Else
                Dim encoder As JpegBitmapEncoder = New JpegBitmapEncoder()
                encoder.Frames.Add(BitmapFrame.Create(ImageSource))
                Using ms As MemoryStream = New MemoryStream()
                    encoder.Save(ms)
                    MediaData = ms.ToArray()
                End Using
                MediaType = "image/jpeg"

        End Select

    End Sub

    Private m_DesignExplorerClickCommand As Object = Nothing
    ''' <summary>
    ''' Lazily created from the same command factory; its parameter carries the gesture name and
    ''' pointer coordinates used for crop rectangle editing.
    ''' </summary>
    Public ReadOnly Property MouseCommand As Object
        Get
            If m_DesignExplorerClickCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DesignExplorerClickCommand = commandFactory.CreateCommandInstance(AddressOf DesignExplorerClickCommandExecute, AddressOf DesignExplorerClickCommandCanExecute)
            End If
            Return m_DesignExplorerClickCommand
        End Get
    End Property

    Private Function DesignExplorerClickCommandCanExecute(Param As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Drag state: which edge or corner is being dragged, plus the pointer position and rectangle
    ''' size at drag start; set on "RectangleSelected", used on "MouseMove", cleared on "MouseUp".
    ''' </summary>
    Private CropDirection As CropDirectionEnum
    Private OrgMousePos As Point
    Private OrgCropRect As VisualSize

    ''' <summary>
    ''' Dispatches on the gesture name: a left click cancels the crop selection, pressing on the
    ''' rectangle picks a resize direction, and mouse moves resize relative to the drag start.
    ''' </summary>
    Private Sub DesignExplorerClickCommandExecute(Param As Object)
        Dim PassThroughKey As PassthroughKeyAndMouse = CType(Param, PassthroughKeyAndMouse)
        Select Case PassThroughKey.Gesture
            Case "LeftClick"

                ' Hides the overlay and swaps the crop buttons back, cancelling the selection
                ' without changing the image.
                ShowCropRect = Visibility.Hidden
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "SelectCropMedia").FirstOrDefault.SetVisibility()
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "CropMedia").FirstOrDefault.SetVisibility()

            Case "RectangleSelected"
                ' Records the starting pointer position in canvas coordinates and the rectangle
                ' size, so later moves compute sizes from these values rather than adding up
                ' deltas.
                OrgMousePos = Mouse.GetPosition(MediaCanvas)
                OrgCropRect = New VisualSize(CropRect.Width, CropRect.Height)

                ' Edges are hit within 2 units. Horizontal edges are tested first, and a vertical
                ' hit overrides them; a press away from any edge leaves CropDirection unchanged.
                If OrgMousePos.X >= Canvas.GetLeft(CropRect) + CropRect.ActualWidth - 2 Then
                    CropDirection = CropDirectionEnum.Right
                ElseIf OrgMousePos.X <= Canvas.GetLeft(CropRect) + 2 Then
                    CropDirection = CropDirectionEnum.Left
                End If

                If OrgMousePos.Y >= Canvas.GetTop(CropRect) + CropRect.ActualHeight - 2 Then
                    CropDirection = CropDirectionEnum.Bottom
                ElseIf OrgMousePos.Y <= Canvas.GetTop(CropRect) + 2 Then
                    CropDirection = CropDirectionEnum.Top
                End If

                ' Corners use a wider 4-unit tolerance and override the edge result. With Left 10,
                ' Top 10 and width 200, a press at (209, 12) first gets Right, then Top, and
                ' finally TopRight here.
                If OrgMousePos.X <= Canvas.GetLeft(CropRect) + 4 And OrgMousePos.Y <= Canvas.GetTop(CropRect) + 4 Then
                    CropDirection = CropDirectionEnum.TopLeft
                    Exit Select
                End If


                If OrgMousePos.X >= Canvas.GetLeft(CropRect) + CropRect.ActualWidth - 4 And OrgMousePos.Y <= Canvas.GetTop(CropRect) + 4 Then
                    CropDirection = CropDirectionEnum.TopRight
                    Exit Select
                End If

                If OrgMousePos.X <= Canvas.GetLeft(CropRect) + 4 And OrgMousePos.Y >= Canvas.GetTop(CropRect) + CropRect.ActualHeight - 4 Then
                    CropDirection = CropDirectionEnum.BottomLeft
                    Exit Select
                End If

                If OrgMousePos.X >= Canvas.GetLeft(CropRect) + CropRect.ActualWidth - 4 And OrgMousePos.Y >= Canvas.GetTop(CropRect) + CropRect.ActualHeight - 4 Then
                    CropDirection = CropDirectionEnum.BottomRight
                End If


            Case "MouseUp"
                ' Ends the drag, so later moves leave the rectangle alone until another press on
                ' an edge.
                CropDirection = CropDirectionEnum.None
            Case "MouseMove"
                ' Each branch applies the pointer's offset from the drag start to the original
                ' size; top and left drags also move the rectangle's origin to the pointer.
                Select Case CropDirection
                    Case CropDirectionEnum.Top
                        ' With an original height of 200, a start Y of 10 and a pointer at 50, the
                        ' top moves to 50 and the height becomes 160; a change that would leave 10
                        ' units or less is ignored.
                        If OrgCropRect.Height - (PassThroughKey.Y - OrgMousePos.Y) > 10 Then
                            Canvas.SetTop(CropRect, PassThroughKey.Y)
                            CropRect.Height = OrgCropRect.Height - (PassThroughKey.Y - OrgMousePos.Y)
                        End If
                    Case CropDirectionEnum.Bottom
                        ' Bottom and right drags keep the origin fixed and only grow or shrink the
                        ' size, with the same 10-unit minimum.
                        If OrgCropRect.Height + (PassThroughKey.Y - OrgMousePos.Y) > 10 Then
                            CropRect.Height = OrgCropRect.Height + (PassThroughKey.Y - OrgMousePos.Y)
                        End If
                    Case CropDirectionEnum.Left
                        If OrgCropRect.Width - (PassThroughKey.X - OrgMousePos.X) > 10 Then
                            Canvas.SetLeft(CropRect, PassThroughKey.X)
                            CropRect.Width = OrgCropRect.Width - (PassThroughKey.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.Right
                        If OrgCropRect.Width + (PassThroughKey.X - OrgMousePos.X) > 10 Then
                            CropRect.Width = OrgCropRect.Width + (PassThroughKey.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.TopLeft
                        If OrgCropRect.Height - (PassThroughKey.Y - OrgMousePos.Y) > 10 Then
                            Canvas.SetTop(CropRect, PassThroughKey.Y)
                            CropRect.Height = OrgCropRect.Height - (PassThroughKey.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width - (PassThroughKey.X - OrgMousePos.X) > 10 Then
                            Canvas.SetLeft(CropRect, PassThroughKey.X)
                            CropRect.Width = OrgCropRect.Width - (PassThroughKey.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.TopRight
                        If OrgCropRect.Height - (PassThroughKey.Y - OrgMousePos.Y) > 10 Then
                            Canvas.SetTop(CropRect, PassThroughKey.Y)
                            CropRect.Height = OrgCropRect.Height - (PassThroughKey.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width + (PassThroughKey.X - OrgMousePos.X) > 10 Then
                            CropRect.Width = OrgCropRect.Width + (PassThroughKey.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.BottomLeft
                        If OrgCropRect.Height + (PassThroughKey.Y - OrgMousePos.Y) > 10 Then
                            CropRect.Height = OrgCropRect.Height + (PassThroughKey.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width - (PassThroughKey.X - OrgMousePos.X) > 10 Then
                            Canvas.SetLeft(CropRect, PassThroughKey.X)
                            CropRect.Width = OrgCropRect.Width - (PassThroughKey.X - OrgMousePos.X)
                        End If
                    Case CropDirectionEnum.BottomRight
                        If OrgCropRect.Height + (PassThroughKey.Y - OrgMousePos.Y) > 10 Then
                            CropRect.Height = OrgCropRect.Height + (PassThroughKey.Y - OrgMousePos.Y)
                        End If
                        If OrgCropRect.Width + (PassThroughKey.X - OrgMousePos.X) > 10 Then
                            CropRect.Width = OrgCropRect.Width + (PassThroughKey.X - OrgMousePos.X)
                        End If
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Which part of the crop rectangle a drag resizes; None means no drag is in progress.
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


End Class
