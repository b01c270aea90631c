' Builds and keeps up to date the design-surface visual for one report display object: a text
' field, form control, shape, chart, image or sub-report. The constructor stores the model object
' and gives every non-shape an anchor. It then calls DefineObject to create the WPF child controls
' suited to the object's type, and SetObjectAttributes to copy the model's size, fonts, colours,
' text, opacity and rotation onto them. That order matters because the second method dereferences
' controls the first creates. Afterwards the SizeChanged handler keeps the children sized to the
' container and reshapes lines; which control fields and border exist depends entirely on the
' object type.
Option Explicit On
Option Strict On

Imports Infragistics.Documents.Report.Report
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports System.Windows.Media.Effects
Imports System.Windows.Shapes
Imports System.Windows.Media
Imports Tortenix.CoreV4

Namespace ReportDesignControls
    ''' <summary>
    ''' A design-surface element wrapping one DisplayObject; the members below expose whichever
    ''' child controls were built for it, and the others stay Nothing.
    ''' </summary>
    Public Class DesignUIDisplayObject
        Inherits DesignUIBase

#Region "Declarations"
        ''' <summary>
        ''' The report model object being displayed; every routine here branches on its
        ''' DisplayObjectType.
        ''' </summary>
        Private m_DisplayObject As DisplayObject
        ''' <summary>
        ''' Created in the constructor for every type except Shape, so it stays Nothing for
        ''' rectangles, lines and charts.
        ''' </summary>
        Private m_DesignUIAnchor As DesignUIAnchor
        ''' <summary>
        ''' Set by DefineObject only for the text field types, form controls and chart shapes;
        ''' SetObjectAttributes and the SizeChanged handler call UpdateBorders on it only in those
        ''' cases.
        ''' </summary>
        Private m_DesignUIBorder As DesignUIBorder

        ' Fields
        Private m_ShapeControl As Shape
        ''' <summary>
        ''' Used by text fields, TextBox and Label form controls, and sub-reports as their caption;
        ''' Nothing for every other type.
        ''' </summary>
        Private m_TextBlockControl As TextBlock
        Private m_CheckBoxControl As CheckBox
        Private m_ComboBoxControl As ComboBox
        ''' <summary>
        ''' A StackPanel rather than a RadioButton: it holds one RadioButton per value, and WPF
        ''' treats buttons sharing this parent as one mutually exclusive group.
        ''' </summary>
        Private m_RadioButtonControl As StackPanel
        ''' <summary>
        ''' Serves both image objects and chart placeholders; ImageControl and ChartControl both
        ''' return it.
        ''' </summary>
        Private m_ImageControl As Controls.Image
#End Region

#Region "Properties"
        ''' <summary>
        ''' Returns the display object as a BaseField, or Nothing when it is another kind; the
        ''' FormControl branches read through this, so they rely on form controls deriving from
        ''' BaseField.
        ''' </summary>
        Protected Friend ReadOnly Property Field As BaseField
            Get
                If TypeOf DisplayObject Is BaseField Then
                    Return CType(m_DisplayObject, BaseField)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same guarded cast for SubReport; Nothing for any other object type.
        ''' </summary>
        Protected Friend ReadOnly Property SubReport As SubReport
            Get
                If TypeOf DisplayObject Is SubReport Then
                    Return CType(m_DisplayObject, SubReport)
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' Replacing the object rebuilds nothing by itself; DefineObject and SetObjectAttributes
        ''' read it afresh, and DefineObject adds new children on each call without removing earlier
        ''' ones.
        ''' </summary>
        Protected Friend Property DisplayObject As DisplayObject
            Get
                Return m_DisplayObject
            End Get
            Set(Value As DisplayObject)
                m_DisplayObject = Value
            End Set
        End Property

        ''' <summary>
        ''' Reads straight from m_DisplayObject, so it throws a NullReferenceException if no object
        ''' has been assigned.
        ''' </summary>
        Protected Friend ReadOnly Property DisplayObjectType As DisplayObjectTypeEnum
            Get
                Return m_DisplayObject.DisplayObjectType
            End Get
        End Property

        Protected Friend ReadOnly Property ImageControl As System.Windows.Controls.Image
            Get
                Return m_ImageControl
            End Get
        End Property

        Protected Friend ReadOnly Property CheckBoxControl As CheckBox
            Get
                Return m_CheckBoxControl
            End Get
        End Property

        Protected Friend ReadOnly Property ComboBoxControl As ComboBox
            Get
                Return m_ComboBoxControl
            End Get
        End Property

        Protected Friend ReadOnly Property RadioButtonControl As StackPanel
            Get
                Return m_RadioButtonControl
            End Get
        End Property

        ''' <summary>
        ''' Returns the same Image control as ImageControl; for a chart that control holds the
        ''' placeholder icon.
        ''' </summary>
        Protected Friend ReadOnly Property ChartControl As System.Windows.Controls.Image
            Get
                Return m_ImageControl
            End Get
        End Property

        Protected Friend ReadOnly Property TextBlockControl As TextBlock
            Get
                Return m_TextBlockControl
            End Get
        End Property

        ''' <summary>
        ''' Nothing unless DefineObject created a border for this object type.
        ''' </summary>
        Protected Friend ReadOnly Property Border As DesignUIBorder
            Get
                Return m_DesignUIBorder
            End Get
        End Property

        Protected Friend ReadOnly Property ShapeControl As Shape
            Get
                Return m_ShapeControl
            End Get
        End Property

        ''' <summary>
        ''' Nothing for Shape objects; see the constructor.
        ''' </summary>
        Protected Friend ReadOnly Property DesignUIAnchor As DesignUIAnchor
            Get
                Return m_DesignUIAnchor
            End Get
        End Property
#End Region

#Region "New"
        ''' <summary>
        ''' Stores the object, takes its Name and marks the element selectable before building its
        ''' visuals. DefineObject must run before SetObjectAttributes, because the latter writes to
        ''' the child controls the former creates. For an Image object, DefineObject also needs
        ''' Parent to be a DesignUICanvas by the time it runs, or the cast there fails.
        ''' </summary>
        Public Sub New(ParentCanvas As Canvas, OwnerCanvas As Canvas, DisplayObject As DisplayObject)
            MyBase.New(ParentCanvas, OwnerCanvas)

            m_DisplayObject = DisplayObject
            Me.Name = DisplayObject.Name
            IsSelectable = True

            ' Shapes (rectangles, lines, charts) get no anchor; every other type, including images
            ' and sub-reports, gets one.
            Select Case DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.Shape
                Case Else
                    m_DesignUIAnchor = New DesignUIAnchor(Me)
            End Select

            DefineObject()
            SetObjectAttributes()
        End Sub
#End Region

#Region "Routines"
        ''' <summary>
        ''' Creates the child WPF controls for the object's type and adds them to Children, leaving
        ''' most visual properties for SetObjectAttributes. Object types not listed here create
        ''' nothing.
        ''' </summary>
        Protected Friend Sub DefineObject()
            Select Case DisplayObject.DisplayObjectType
                ' All six text-bearing field types share one layout: a border plus a wrapping
                ' TextBlock.
                Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, DisplayObjectTypeEnum.FormulaField, DisplayObjectTypeEnum.SpecialField
                    ' Create a border
                    m_DesignUIBorder = New DesignUIBorder(Me)

                    m_TextBlockControl = New TextBlock
                    ' Wrap lets long text continue on new lines inside the field's width instead
                    ' of running past it.
                    TextBlockControl.TextWrapping = TextWrapping.Wrap
                    Children.Add(m_TextBlockControl)

                Case DisplayObjectTypeEnum.FormControl
                    ' Create a border
                    m_DesignUIBorder = New DesignUIBorder(Me)

                    ' The cast requires every FormControl object to be a BasicFormControl; a
                    ' form-control type not listed below gets a border but no content control.
                    Select Case CType(DisplayObject, BasicFormControl).FormControlType
                        Case FormControlTypeEnum.TextBox, FormControlTypeEnum.Label
                            m_TextBlockControl = New TextBlock
                            TextBlockControl.TextWrapping = TextWrapping.Wrap
                            Children.Add(m_TextBlockControl)

                        Case FormControlTypeEnum.CheckBox
                            m_CheckBoxControl = New CheckBox
                            Children.Add(m_CheckBoxControl)

                        Case FormControlTypeEnum.DropDown
                            m_ComboBoxControl = New ComboBox
                            Children.Add(m_ComboBoxControl)

                        Case FormControlTypeEnum.RadioButton
                            m_RadioButtonControl = New StackPanel
                            ' The panel takes the field's height up front; SetObjectAttributes
                            ' later sets it again along with the width.
                            m_RadioButtonControl.Height = CType(Field.Height, Double)
                            Children.Add(m_RadioButtonControl)
                    End Select

                Case DisplayObjectTypeEnum.Shape
                    ' Shape types other than Rectangle, Line and Chart fall into the empty Case
                    ' Else and add no child.
                    Select Case CType(DisplayObject, BasicShape).ShapeType
                        Case ShapeTypeEnum.Rectangle
                            ' Fill and stroke come from the model's background and foreground
                            ' brushes, and the corner radii from the RectangleShape, so a
                            ' Rectangle shape must be a RectangleShape for these casts to succeed.
                            m_ShapeControl = New Rectangle
                            m_ShapeControl.Fill = DisplayObject.Background
                            m_ShapeControl.Stroke = DisplayObject.Foreground
                            CType(m_ShapeControl, Rectangle).RadiusX = CType(CType(DisplayObject, RectangleShape).RadiusX, Double)
                            CType(m_ShapeControl, Rectangle).RadiusY = CType(CType(DisplayObject, RectangleShape).RadiusY, Double)
                            Children.Add(m_ShapeControl)

                        Case ShapeTypeEnum.Line
                            ' A line has no interior, so its fill is transparent; its end points
                            ' are set later by the SizeChanged handler.
                            m_ShapeControl = New System.Windows.Shapes.Line
                            m_ShapeControl.Fill = Brushes.Transparent
                            m_ShapeControl.Stroke = DisplayObject.Foreground
                            Children.Add(m_ShapeControl)

                        ' Charts are not drawn at design time; a stretched icon stands in, sized
                        ' to the chart's width and height.
                        Case ShapeTypeEnum.Chart
                            ' Create a border
                            m_DesignUIBorder = New DesignUIBorder(Me)

                            ' Create an Image element as a placeholder
                            m_ImageControl = New System.Windows.Controls.Image
                            m_ImageControl.Width = CType(DisplayObject.Width, Double)
                            m_ImageControl.Height = CType(DisplayObject.Height, Double)

                            Dim DataStream As New MemoryStream()
                            ' The resource is a System.Drawing bitmap, so it is saved as PNG into
                            ' memory and re-read as a WPF BitmapImage; Position must be reset to 0
                            ' because Save leaves the stream at its end.
                            My.Resources.ChartOptions32.Save(DataStream, System.Drawing.Imaging.ImageFormat.Png)
                            DataStream.Position = 0

                            ' The stream is assigned between BeginInit and EndInit so that EndInit
                            ' decodes it with the source already in place.
                            Dim ChartImage As New BitmapImage
                            ChartImage.BeginInit()
                            ChartImage.StreamSource = DataStream
                            ChartImage.EndInit()
                            m_ImageControl.Source = ChartImage
                            ' Fill stretches the icon to the control's exact width and height,
                            ' ignoring its aspect ratio.
                            m_ImageControl.Stretch = System.Windows.Media.Stretch.Fill
                            Children.Add(m_ImageControl)

                        Case Else

                    End Select

                ' A sub-report is drawn as a rectangle in the model's colours and opacity, with a
                ' TextBlock added after it to carry the caption.
                Case DisplayObjectTypeEnum.SubReport
                    m_ShapeControl = New Rectangle
                    m_ShapeControl.Fill = DisplayObject.Background
                    m_ShapeControl.Stroke = DisplayObject.Foreground
                    m_ShapeControl.Opacity = DisplayObject.Opacity

                    Children.Add(m_ShapeControl)

                    m_TextBlockControl = New TextBlock
                    TextBlockControl.TextWrapping = TextWrapping.Wrap
                    Children.Add(m_TextBlockControl)

                ' Images are looked up by ImageKey in the primary report's AvailableImages. When
                ' the key is not found the Image control is created but never added to Children,
                ' so nothing shows for the object.
                Case DisplayObjectTypeEnum.Image
                    ' Create an Image control
                    m_ImageControl = New System.Windows.Controls.Image

                    ' Look for the actual image and set the control data
                    If CType(Parent, DesignUICanvas).Design.PrimaryReport.AvailableImages.ContainsKey(CType(Me.DisplayObject, ImageDisplay).ImageKey) = True Then
                        ' A known key with no bytes renders the object's name into a placeholder
                        ' bitmap of the object's size.
                        If CType(Parent, DesignUICanvas).Design.PrimaryReport.AvailableImages(CType(Me.DisplayObject, ImageDisplay).ImageKey).ImageArray Is Nothing Then
                            ' Set image to "Image Not Available"
                            m_ImageControl.Source = TextToImage(DisplayObject.Name, DisplayObject.Width, DisplayObject.Height)
                        Else
                            ' The stored bytes are wrapped in a MemoryStream and handed to the
                            ' decoder matching the recorded ImageType; a type not listed below
                            ' leaves Source unset but still adds the control.
                            Dim EmbeddedImage As System.IO.MemoryStream = New System.IO.MemoryStream(CType(Parent, DesignUICanvas).Design.PrimaryReport.AvailableImages(CType(Me.DisplayObject, ImageDisplay).ImageKey).ImageArray)

                            Select Case CType(Parent, DesignUICanvas).Design.PrimaryReport.AvailableImages(CType(Me.DisplayObject, ImageDisplay).ImageKey).ImageType
                                Case ImageTypeEnum.BMP
                                    ' Only Frames(0) is used, so an animated GIF or multi-page
                                    ' TIFF shows just its first frame. A decode failure is
                                    ' reported to the user and leaves the control without a source
                                    ' instead of stopping construction; the other formats below
                                    ' follow the same pattern.
                                    Try
                                        Dim decoder As BitmapDecoder = New BmpBitmapDecoder(EmbeddedImage, BitmapCreateOptions.None, BitmapCacheOption.Default)
                                        Dim FrameSource As BitmapSource = decoder.Frames(0)
                                        m_ImageControl.Source = FrameSource
                                    Catch ex As Exception
                                        CoreFunctions.ShowErrorMessage("Cannot read embedded image " & Me.DisplayObject.Name, "Reading Definition")
                                    End Try

                                Case ImageTypeEnum.GIF
                                    Try
                                        Dim decoder As BitmapDecoder = New GifBitmapDecoder(EmbeddedImage, BitmapCreateOptions.None, BitmapCacheOption.Default)
                                        Dim FrameSource As BitmapSource = decoder.Frames(0)
                                        m_ImageControl.Source = FrameSource
                                    Catch ex As Exception
                                        CoreFunctions.ShowErrorMessage("Cannot read embedded image " & Me.DisplayObject.Name, "Reading Definition")
                                    End Try

                                Case ImageTypeEnum.JPG
                                    Try
                                        Dim decoder As BitmapDecoder = New JpegBitmapDecoder(EmbeddedImage, BitmapCreateOptions.None, BitmapCacheOption.Default)
                                        Dim FrameSource As BitmapSource = decoder.Frames(0)
                                        m_ImageControl.Source = FrameSource
                                    Catch ex As Exception
                                        CoreFunctions.ShowErrorMessage("Cannot read embedded image " & Me.DisplayObject.Name, "Reading Definition")
                                    End Try

                                Case ImageTypeEnum.PNG
                                    Try
                                        Dim decoder As BitmapDecoder = New PngBitmapDecoder(EmbeddedImage, BitmapCreateOptions.None, BitmapCacheOption.Default)
                                        Dim FrameSource As BitmapSource = decoder.Frames(0)
                                        m_ImageControl.Source = FrameSource
                                    Catch ex As Exception
                                        CoreFunctions.ShowErrorMessage("Cannot read embedded image " & Me.DisplayObject.Name, "Reading Definition")
                                    End Try

                                Case ImageTypeEnum.TIF
                                    Try
                                        Dim decoder As BitmapDecoder = New TiffBitmapDecoder(EmbeddedImage, BitmapCreateOptions.None, BitmapCacheOption.Default)
                                        Dim FrameSource As BitmapSource = decoder.Frames(0)
                                        m_ImageControl.Source = FrameSource
                                    Catch ex As Exception
                                        CoreFunctions.ShowErrorMessage("Cannot read embedded image " & Me.DisplayObject.Name, "Reading Definition")
                                    End Try

                            End Select
                        End If

                        ' Added after the decode attempt, whether or not that attempt produced a
                        ' source.
                        Children.Add(m_ImageControl)
                    End If
            End Select

        End Sub
        ''' <summary>
        ''' Copies the model's geometry, alignment and styling onto this element and its children,
        ''' reading the controls DefineObject created. It clears text decorations and radio buttons
        ''' before refilling them, so those parts do not pile up when it is called again.
        ''' </summary>
        Protected Friend Sub SetObjectAttributes()
            ' Position the control
            Width = CType(DisplayObject.Width, Double)
            Height = CType(DisplayObject.Height, Double)
            VerticalAlignment = DisplayObject.VerticalAlignment
            HorizontalAlignment = DisplayObject.HorizontalAlignment
            ' Provisional: the visibility check at the end always overwrites the element's own
            ' Opacity with 0.25 or 1, while child controls keep the model's opacity.
            Opacity = DisplayObject.Opacity
            ' A transparent but non-null background makes the element's whole rectangle
            ' hit-testable in WPF, not just the parts its children draw.
            Background = Brushes.Transparent

            ' Set the text properties
            Select Case DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, DisplayObjectTypeEnum.FormulaField, DisplayObjectTypeEnum.SpecialField
                    ' Set Border to be the Field's text Opacity
                    Border.Opacity = Field.Opacity

                    TextBlockControl.Opacity = Field.Opacity
                    TextBlockControl.Foreground = Field.Foreground
                    TextBlockControl.Background = Field.Background
                    TextBlockControl.FontFamily = New Media.FontFamily(Field.FontFamilyName)
                    TextBlockControl.FontSize = CType(Field.FontSize, Double)
                    TextBlockControl.TextAlignment = Field.TextAlignment
                    TextBlockControl.FontStyle = Field.FontStyle
                    TextBlockControl.FontWeight = Field.FontWeight

                    ' The displayed text identifies the field rather than showing data. Most types
                    ' show their Name, a DataField shows its DataColumn through ToString, and a
                    ' TextField shows its literal value or an empty string when that value is
                    ' Nothing.
                    Select Case Field.DisplayObjectType
                        Case DisplayObjectTypeEnum.LocalField
                            TextBlockControl.Text = CType(Field, LocalField).Name

                        Case DisplayObjectTypeEnum.FormulaField
                            TextBlockControl.Text = CType(Field, FormulaField).Name

                        Case DisplayObjectTypeEnum.DataField
                            TextBlockControl.Text = CType(Field, DataField).DataColumn.ToString

                        Case DisplayObjectTypeEnum.TextField
                            If CType(Field, TextField).DataValue Is Nothing Then
                                TextBlockControl.Text = ""
                            Else
                                TextBlockControl.Text = CType(Field, TextField).DataValue
                            End If

                        Case DisplayObjectTypeEnum.SpecialField
                            TextBlockControl.Text = CType(Field, SpecialField).Name

                        Case DisplayObjectTypeEnum.SummaryField
                            TextBlockControl.Text = Field.Name

                    End Select

                    TextBlockControl.VerticalAlignment = Field.VerticalAlignment
                    TextBlockControl.HorizontalAlignment = Field.HorizontalAlignment
                    ' Cleared first so that repeated calls do not add the same decoration twice.
                    TextBlockControl.TextDecorations.Clear()

                    ' TextDecoration is a bit mask, so both tests can pass; a value with both the
                    ' Strikethrough and Underline bits set gets both decorations.
                    If (Field.TextDecoration And TextDecorationEnum.Strikethrough) <> 0 Then
                        TextBlockControl.TextDecorations.Add(System.Windows.TextDecorations.Strikethrough)
                    End If

                    If (Field.TextDecoration And TextDecorationEnum.Underline) <> 0 Then
                        TextBlockControl.TextDecorations.Add(System.Windows.TextDecorations.Underline)
                    End If

                    ' Update Borders
                    Border.UpdateBorders()

                ' The Border and style assignments go through Field, so a form control must also
                ' be a BaseField, otherwise Field is Nothing and these lines throw.
                Case DisplayObjectTypeEnum.FormControl
                    ' Set Border to be the Field's text Opacity
                    Border.Opacity = Field.Opacity

                    Select Case CType(Field, BasicFormControl).FormControlType
                        Case FormControlTypeEnum.TextBox
                            TextBlockControl.Opacity = Field.Opacity
                            TextBlockControl.Foreground = Field.Foreground
                            TextBlockControl.Background = Field.Background
                            TextBlockControl.FontFamily = New Media.FontFamily(Field.FontFamilyName)
                            TextBlockControl.FontSize = CType(Field.FontSize, Double)
                            TextBlockControl.TextAlignment = Field.TextAlignment
                            TextBlockControl.FontStyle = Field.FontStyle
                            TextBlockControl.FontWeight = Field.FontWeight
                            TextBlockControl.Text = CType(Field, TextBoxFormControl).Text
                            TextBlockControl.VerticalAlignment = Field.VerticalAlignment
                            TextBlockControl.HorizontalAlignment = Field.HorizontalAlignment
                            TextBlockControl.TextDecorations.Clear()

                            If (Field.TextDecoration And TextDecorationEnum.Strikethrough) <> 0 Then
                                TextBlockControl.TextDecorations.Add(System.Windows.TextDecorations.Strikethrough)
                            End If

                            If (Field.TextDecoration And TextDecorationEnum.Underline) <> 0 Then
                                TextBlockControl.TextDecorations.Add(System.Windows.TextDecorations.Underline)
                            End If

                            ' Here the text block is sized to the field explicitly, whereas plain
                            ' text fields get their size from the SizeChanged handler.
                            TextBlockControl.Width = CType(Field.Width, Double)
                            TextBlockControl.Height = CType(Field.Height, Double)

                        Case FormControlTypeEnum.Label
                            TextBlockControl.Opacity = Field.Opacity
                            TextBlockControl.Foreground = Field.Foreground
                            TextBlockControl.Background = Field.Background
                            TextBlockControl.FontFamily = New Media.FontFamily(Field.FontFamilyName)
                            TextBlockControl.FontSize = CType(Field.FontSize, Double)
                            TextBlockControl.TextAlignment = Field.TextAlignment
                            TextBlockControl.FontStyle = Field.FontStyle
                            TextBlockControl.FontWeight = Field.FontWeight
                            TextBlockControl.Text = CType(Field, LabelFormControl).Text
                            TextBlockControl.VerticalAlignment = Field.VerticalAlignment
                            TextBlockControl.HorizontalAlignment = Field.HorizontalAlignment
                            TextBlockControl.TextDecorations.Clear()

                            If (Field.TextDecoration And TextDecorationEnum.Strikethrough) <> 0 Then
                                TextBlockControl.TextDecorations.Add(System.Windows.TextDecorations.Strikethrough)
                            End If

                            If (Field.TextDecoration And TextDecorationEnum.Underline) <> 0 Then
                                TextBlockControl.TextDecorations.Add(System.Windows.TextDecorations.Underline)
                            End If

                            TextBlockControl.Width = CType(Field.Width, Double)
                            TextBlockControl.Height = CType(Field.Height, Double)

                        Case FormControlTypeEnum.CheckBox
                            CheckBoxControl.Opacity = Field.Opacity
                            CheckBoxControl.Foreground = Field.Foreground
                            CheckBoxControl.Background = Field.Background
                            CheckBoxControl.FontFamily = New Media.FontFamily(Field.FontFamilyName)
                            CheckBoxControl.FontSize = CType(Field.FontSize, Double)
                            CheckBoxControl.FontStyle = Field.FontStyle
                            CheckBoxControl.FontWeight = Field.FontWeight
                            CheckBoxControl.Content = CType(Field, CheckBoxFormControl).Text
                            CheckBoxControl.VerticalAlignment = Field.VerticalAlignment
                            CheckBoxControl.HorizontalAlignment = Field.HorizontalAlignment
                            ' The caption is centred vertically and pushed to the right, whatever
                            ' alignment the field gives the control itself.
                            CheckBoxControl.VerticalContentAlignment = System.Windows.VerticalAlignment.Center
                            CheckBoxControl.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Right
                            CheckBoxControl.Width = CType(Field.Width, Double)
                            CheckBoxControl.Height = CType(Field.Height, Double)

                        Case FormControlTypeEnum.DropDown
                            ComboBoxControl.Opacity = Field.Opacity
                            ComboBoxControl.Foreground = Field.Foreground
                            ComboBoxControl.Background = Field.Background
                            ComboBoxControl.FontFamily = New Media.FontFamily(Field.FontFamilyName)
                            ComboBoxControl.FontSize = CType(Field.FontSize, Double)
                            ComboBoxControl.FontStyle = Field.FontStyle
                            ComboBoxControl.FontWeight = Field.FontWeight
                            ComboBoxControl.Width = CType(Field.Width, Double)

                            Dim DropDown As DropDownFormControl = CType(Field, DropDownFormControl)
                            ' With values, the list binds directly, showing each item's
                            ' DisplayText and selecting the first item's ValueText through
                            ' SelectedValuePath. With none, a one-entry string list makes the
                            ' placeholder prompt both shown and selected.
                            If DropDown.ValueList.Count <> 0 Then
                                ComboBoxControl.ItemsSource = DropDown.ValueList
                                ComboBoxControl.DisplayMemberPath = "DisplayText"
                                ComboBoxControl.SelectedValuePath = "ValueText"
                                ComboBoxControl.SelectedValue = DropDown.ValueList.Item(0).ValueText
                            Else
                                Dim ValueList As New List(Of String)
                                ValueList.Add("(Select Item from List)")
                                ComboBoxControl.ItemsSource = ValueList
                                ComboBoxControl.SelectedValue = "(Select Item from List)"
                            End If

                            ComboBoxControl.VerticalAlignment = Field.VerticalAlignment
                            ComboBoxControl.HorizontalAlignment = Field.HorizontalAlignment

                        Case FormControlTypeEnum.RadioButton
                            RadioButtonControl.Opacity = Field.Opacity
                            RadioButtonControl.Background = Field.Background
                            RadioButtonControl.VerticalAlignment = Field.VerticalAlignment
                            RadioButtonControl.HorizontalAlignment = Field.HorizontalAlignment
                            RadioButtonControl.Width = CType(Field.Width, Double)
                            RadioButtonControl.Height = CType(Field.Height, Double)

                            ' Open the Radio Button List if it has been defined
                            m_RadioButtonControl.Children.Clear()

                            ' The Clear above lets this branch rebuild the buttons on every call.
                            ' Each value becomes one button, checked where its position equals
                            ' ValueIndex: with three values and ValueIndex 1, only the second is
                            ' checked; an index outside the list checks none.
                            Dim RadioList As RadioButtonFormControl = CType(Field, RadioButtonFormControl)

                            If RadioList.ValueList.Count <> 0 Then
                                Dim cntr As Integer = 0
                                For Each ValueItem As String In RadioList.ValueList
                                    Dim NewRadioButton As New System.Windows.Controls.RadioButton
                                    NewRadioButton.Content = ValueItem
                                    ' The 10-unit bottom margin spaces the buttons down the
                                    ' panel's height.
                                    NewRadioButton.Margin = New Thickness(0, 0, 0, 10.0)
                                    NewRadioButton.IsChecked = CBool(IIf(cntr = RadioList.ValueIndex, True, False))
                                    m_RadioButtonControl.Children.Add(NewRadioButton)
                                    cntr += 1
                                Next
                            Else
                                ' With no values defined, two sample options are shown, the first
                                ' one checked, so the control still reads as a radio group.
                                Dim Rb1 As New System.Windows.Controls.RadioButton
                                Rb1.Content = "Option 1"
                                Rb1.IsChecked = True
                                Rb1.Margin = New Thickness(0, 0, 0, 10.0)

                                Dim Rb2 As New System.Windows.Controls.RadioButton
                                Rb2.Content = "Option 2"
                                Rb2.Margin = New Thickness(0, 0, 0, 10.0)
                                Rb2.IsChecked = False

                                m_RadioButtonControl.Children.Add(Rb1)
                                m_RadioButtonControl.Children.Add(Rb2)

                            End If
                    End Select

                    ' Update Borders
                    Border.UpdateBorders()

                Case DisplayObjectTypeEnum.Shape
                    ' Charts update their placeholder image and redraw their border; rectangles
                    ' and lines only need their shape's opacity.
                    Select Case CType(DisplayObject, BasicShape).ShapeType
                        Case ShapeTypeEnum.Chart
                            m_ImageControl.Opacity = DisplayObject.Opacity

                            ' Update Borders
                            Border.UpdateBorders()

                        Case Else
                            m_ShapeControl.Opacity = DisplayObject.Opacity

                    End Select

                Case DisplayObjectTypeEnum.Image
                    m_ImageControl.Opacity = DisplayObject.Opacity

                ' Sub-report captions sit at the top left over a fully transparent background, so
                ' the rectangle beneath shows through.
                Case DisplayObjectTypeEnum.SubReport
                    TextBlockControl.Opacity = SubReport.Opacity
                    TextBlockControl.Foreground = SubReport.Foreground
                    TextBlockControl.Background = New System.Windows.Media.SolidColorBrush(Windows.Media.Color.FromArgb(0, 0, 0, 0))
                    TextBlockControl.TextAlignment = TextAlignment.Left
                    TextBlockControl.Text = SubReport.Name
                    TextBlockControl.VerticalAlignment = VerticalAlignment.Top
                    TextBlockControl.HorizontalAlignment = HorizontalAlignment.Left
                    TextBlockControl.TextDecorations.Clear()
            End Select

            ' Set the visual effect
            If DisplayObject.Visible(Nothing, Nothing) = False Then
                ' An object whose Visible check, called with Nothing for both arguments, returns
                ' False is dimmed to a quarter opacity; otherwise the element is fully opaque,
                ' whatever the model's Opacity.
                Opacity = 0.25
            Else
                Opacity = 1
            End If

            ' Rotate the object
            Dim RotateEffect As New System.Windows.Media.RotateTransform(DisplayObject.Angle)
            ' Angle is in degrees and RotateTransform's default centre is (0,0), so the object
            ' turns about its top-left corner; as a render transform it leaves layout size
            ' unchanged.
            RenderTransform = RotateEffect
        End Sub

        ''' <summary>
        ''' Keeps the children matching the element's Width and Height after a resize, reading those
        ''' properties rather than the event's new size. Form controls, charts and sub-reports are
        ''' not adjusted here.
        ''' </summary>
        Private Sub ReportUIDisplayObject_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
            Select Case DisplayObject.DisplayObjectType
                Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, DisplayObjectTypeEnum.FormulaField, DisplayObjectTypeEnum.SpecialField
                    ' Plain text fields rely on this to size their TextBlock; the border is then
                    ' redrawn to match the new size.
                    TextBlockControl.Width = Width
                    TextBlockControl.Height = Height
                    m_DesignUIBorder.UpdateBorders()

                Case DisplayObjectTypeEnum.Shape
                    Select Case CType(DisplayObject, BasicShape).ShapeType
                        Case ShapeTypeEnum.Rectangle
                            CType(ShapeControl, Rectangle).Width = Width
                            CType(ShapeControl, Rectangle).Height = Height
                        Case ShapeTypeEnum.Line
                            ' Set to horizontal or vertical if shift key down or correct shape/sys setting
                            With CType(ShapeControl, System.Windows.Shapes.Line)
                                ' Horizontal and vertical lines are forced to a size of 1 across
                                ' their axis. A free line snaps to its longer axis while Shift is
                                ' held, so 120 by 30 becomes 120 by 0, and 30 by 120 becomes 0 by
                                ' 120.
                                If DisplayObjectType = DisplayObjectTypeEnum.Shape Then
                                    Select Case CType(DisplayObject, LineShape).LineShapeType
                                        Case LineShapeTypeEnum.Horizontal
                                            Height = 1
                                        Case LineShapeTypeEnum.Vertical
                                            Width = 1
                                        Case LineShapeTypeEnum.Free
                                            If My.Computer.Keyboard.ShiftKeyDown = True Then
                                                If Width >= Height Then
                                                    Height = 0
                                                Else
                                                    Width = 0
                                                End If
                                            End If
                                    End Select
                                End If

                                ' The line runs from the top-left corner to one unit inside the
                                ' bottom-right, clamped at 0: a 120 by 1 horizontal line gets X2 =
                                ' 119 and Y2 = 0, and a side of size 0 stays at 0 rather than
                                ' going negative.
                                .X1 = 0
                                .X2 = Math.Max(Width - 1, 0)
                                .Y1 = 0
                                .Y2 = Math.Max(Height - 1, 0)
                            End With
                    End Select


                Case DisplayObjectTypeEnum.Image
                    ' The Image control follows the element's size; its default Stretch of Uniform
                    ' keeps the picture's aspect ratio inside that box.
                    m_ImageControl.Width = Width
                    m_ImageControl.Height = Height

            End Select
        End Sub

        ''' <summary>
        ''' Renders Text in black Verdana at size 12 from the top-left of a transparent bitmap of
        ''' imageWidth by imageHeight pixels at 96 dpi, clipping whatever falls outside. It serves
        ''' as the placeholder for images that have no stored bytes.
        ''' </summary>
        Private Function TextToImage(Text As String, imageWidth As Integer, imageHeight As Integer) As RenderTargetBitmap
            ' Culture and flow direction are fixed, so the placeholder text is laid out the same
            ' whatever the user's locale.
            Dim ft As New FormattedText(Text, _
                        New Globalization.CultureInfo("en-us"), _
                        System.Windows.FlowDirection.LeftToRight, _
                        New Typeface(New Media.FontFamily("Verdana"), System.Windows.FontStyles.Normal, System.Windows.FontWeights.Normal, System.Windows.FontStretches.Normal), _
                        12, _
                        Brushes.Black)

            Dim drwImg As New DrawingVisual()
            ' The drawing context must be closed before rendering, because the visual's content is
            ' only committed on Close.
            Dim drwCntxt As DrawingContext = drwImg.RenderOpen()
            drwCntxt.DrawText(ft, New Point(0, 0))
            drwCntxt.Close()

            Dim bmpImg As New RenderTargetBitmap(imageWidth, imageHeight, 96, 96, System.Windows.Media.PixelFormats.Pbgra32)
            bmpImg.Render(drwImg)

            Return bmpImg
        End Function

#End Region

    End Class
End Namespace
