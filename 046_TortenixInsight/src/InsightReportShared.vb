' Holds the page-level settings of a full report on top of InsightReportBase: orientation, a named
' paper size, page header and footer, watermark, version numbers and a set of named images. Page
' width and height are never stored; they are looked up from PageSizes.PageSizeDefinitions by
' PageSizeName and swapped when the orientation is not portrait. Every constructor runs
' SetDefaults before creating the page header and footer, and the design-copy constructor then
' overwrites those defaults from an InsightReport. ReportImage keeps an image as encoded bytes and
' can write it to a user-chosen file or shrink it to a maximum height as JPEG.
Imports System.Xml.Serialization
Imports System.Printing
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinChart


Public Class InsightReportShared
  Inherits InsightReportBase

#Region "Variables and properties"

  Private m_PageOrientation As PageOrientation
  Private m_PageHeader As Header
  Private m_PageFooter As Footer
  Private m_Watermark As String
  Private m_PageSizeName As String
  Private m_ReportLayoutType As ReportTypes.ReportLayoutTypeEnum
  Private m_VersionMinor As Integer
  Private m_VersionMajor As Integer
  ''' <summary>
  ''' Created on first read of AvailableImages, never assigned elsewhere.
  ''' </summary>
  Private m_AvailableImages As Dictionary(Of String, ReportImage)
  Private m_CustomPageWidth As Integer
  Private m_CustomPageHeight As Integer

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Layout Report Type")>
  Public Property ReportLayoutType As ReportTypes.ReportLayoutTypeEnum
    Get
      Return m_ReportLayoutType
    End Get
    Set(ByVal value As ReportTypes.ReportLayoutTypeEnum)
      m_ReportLayoutType = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Page Orientation")>
  Public Property PageOrientation As PageOrientation
    Get
      Return m_PageOrientation
    End Get
    Set(ByVal Value As PageOrientation)
      m_PageOrientation = Value
    End Set
  End Property

  <Browsable(False)>
  Public Property PageHeader As Header
    Get
      Return m_PageHeader
    End Get
    Set(value As Header)
      m_PageHeader = value
    End Set
  End Property

  <Browsable(False)>
  Public Property PageFooter As Footer
    Get
      Return m_PageFooter
    End Get
    Set(value As Footer)
      m_PageFooter = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Page Watermark")>
  Public Property Watermark As String
    Get
      Return m_Watermark
    End Get
    Set(ByVal Value As String)
      m_Watermark = Value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The Page Size")>
  Public Property PageSizeName As String
    Get
      Return m_PageSizeName
    End Get
    Set(ByVal Value As String)
      m_PageSizeName = Value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The Report Custom Page Width")>
  Public Property CustomPageWidth As Integer
    Get
      Return m_CustomPageWidth
    End Get
    Set(ByVal Value As Integer)
      m_CustomPageWidth = Value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The Report Custom Page Height")>
  Public Property CustomPageHeight As Integer
    Get
      Return m_CustomPageHeight
    End Get
    Set(ByVal Value As Integer)
      m_CustomPageHeight = Value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Report Major Version")>
  Public Property VersionMajor As Integer
    Get
      Return m_VersionMajor
    End Get
    Set(ByVal Value As Integer)
      m_VersionMajor = Value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Report Monor Version")>
  Public Property VersionMinor As Integer
    Get
      Return m_VersionMinor
    End Get
    Set(ByVal Value As Integer)
      m_VersionMinor = Value
    End Set
  End Property

  <Browsable(False)>
  Public ReadOnly Property AvailableImages As Dictionary(Of String, ReportImage)
    Get
      ' Built lazily so that SetDefaults, which clears it during construction, never meets
      ' Nothing; after that the same dictionary instance is kept for the life of the report.
      If m_AvailableImages Is Nothing Then m_AvailableImages = New Dictionary(Of String, ReportImage)
      Return m_AvailableImages
    End Get
  End Property
#End Region

#Region "Public properties"

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The width of the report page including any margins")>
  Public Overrides Property PageWidth As Short
    Get
      ' A named size is stored in portrait terms, so any non-portrait orientation returns the
      ' definition's height as the width. For example, a definition with PageWidth 800 and
      ' PageHeight 1100 gives a width of 1100 in landscape. Any exception from the lookup, such as
      ' an unknown name, is replaced by a general exception naming the size. The setter is empty,
      ' so assigned widths are ignored.
      Try
        If PageOrientation = PageOrientation.Portrait Then
          Return PageSizes.PageSizeDefinitions(PageSizeName).PageWidth
        Else
          Return PageSizes.PageSizeDefinitions(PageSizeName).PageHeight
        End If
      Catch Ex As Exception
        Throw New Exception("Page Size of " + PageSizeName + " not supported")
      End Try
    End Get
    Set(ByVal Value As Short)
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The height of the report page including any margins")>
  Public Overrides Property PageHeight As Short
    Get
      ' Mirror of PageWidth: in any non-portrait orientation the definition's width becomes the
      ' page height.
      Try
        If PageOrientation = PageOrientation.Portrait Then
          Return PageSizes.PageSizeDefinitions(PageSizeName).PageHeight
        Else
          Return PageSizes.PageSizeDefinitions(PageSizeName).PageWidth
        End If
      Catch Ex As Exception
        Throw New Exception("Page Size of " + PageSizeName + " not supported")
      End Try
    End Get
    Set(ByVal Value As Short)
    End Set
  End Property

#End Region

#Region "Constructors"

  Public Sub New()
    ' Default the properties
    SetDefaults()
    ' SetDefaults runs first so that the new header and footer are created for a report whose
    ' defaults are already in place.
    m_PageHeader = New Header(Me)
    m_PageFooter = New Footer(Me)
  End Sub

  Public Sub New(ByVal ReportName As String)
    ' Default the properties
    SetDefaults()
    m_PageHeader = New Header(Me)
    m_PageFooter = New Footer(Me)
    ' Load up the page
    Me.Name = ReportName
  End Sub

  ''' <summary>
  ''' SetDefaults resets every default, so the values from the design must be copied after it.
  ''' Production mode is set because UseableHeight uses the real page height only outside Designer
  ''' mode. The page header and footer are created before the Clone calls because Clone fills an
  ''' existing target object.
  ''' </summary>
  Public Sub New(ByVal ReportDesign As InsightReport)

    MyBase.New(ReportDesign)

    ' Default the properties
    SetDefaults()
    ReportMode = ReportTypes.ReportModeEnum.Production
    PageHeader = New Header(Me)
    PageFooter = New Footer(Me)
    ' Load up the page header
    Name = ReportDesign.Name
    PageOrientation = ReportDesign.PageOrientation
    PageSizeName = ReportDesign.PageSizeName
    ReportLayoutType = ReportDesign.ReportLayoutType
    VersionMajor = ReportDesign.VersionMajor
    VersionMinor = ReportDesign.VersionMinor
    ReportDesign.PageHeader.Clone(PageHeader)
    ReportDesign.PageFooter.Clone(PageFooter)
    ' Load up the body
    ReportDesign.Header.Clone(Me.Header)
    ReportDesign.Footer.Clone(Me.Footer)

  End Sub

#End Region

#Region "Public routines"

  ''' <summary>
  ''' In Designer mode the height comes from MinDesignHeight rather than from the paper size. In
  ''' production, with the default margins of 20 and 40, a page height of 1000 leaves 940.
  ''' </summary>
  Public Overrides Function UseableHeight() As Short
    If ReportMode = ReportTypes.ReportModeEnum.Designer Then
      Return MinDesignHeight - TopMargin - BottomMargin
    Else
      Return PageHeight - TopMargin - BottomMargin
    End If
  End Function

  Public Overrides Function UseableWidth() As Short
    ' The width is the same in both modes; the default 20 and 20 margins take 40 off PageWidth.
    Return PageWidth - LeftMargin - RightMargin
  End Function

  ''' <summary>
  ''' The page header and footer are replaced with new empty objects after the defaults are
  ''' restored, so references taken earlier no longer belong to this report.
  ''' </summary>
  Public Overrides Sub Clear()
    MyBase.Clear()
    SetDefaults()
    m_PageHeader = New Header(Me)
    m_PageFooter = New Footer(Me)
  End Sub

  ''' <summary>
  ''' Used by the constructors and by Clear. It leaves Watermark and the custom page width and
  ''' height untouched. It forces Designer mode, which the design-copy constructor changes back to
  ''' Production afterwards.
  ''' </summary>
  Private Sub SetDefaults()

    ' Clear the images
    AvailableImages.Clear()

    ' Set the default design mode
    ReportMode = ReportTypes.ReportModeEnum.Designer
    ' Default the report appearance
    PageOrientation = PageOrientation.Portrait
    ' The name must be a key of PageSizes.PageSizeDefinitions, or PageWidth and PageHeight throw.
    PageSizeName = "PageSize_A4"
    VersionMajor = 1
    VersionMinor = 1
    ReportLayoutType = ReportTypes.ReportLayoutTypeEnum.Listing
    ' Set the report margins - default them
    TopMargin = 20
    BottomMargin = 40
    LeftMargin = 20
    RightMargin = 20


  End Sub

#End Region

End Class

''' <summary>
''' Adds no members of its own; it is a distinct type with all the behaviour of InsightReportShared.
''' </summary>
Public Class InsightReportTemplate
  Inherits InsightReportShared

End Class

''' <summary>
''' One named image, held as encoded bytes with a type tag and a flag recording whether it came from
''' a template.
''' </summary>
Public Class ReportImage


  Public ImageType As ReportTypes.ImageTypeEnum
  Public ImageName As String
  Public ImageFromTemplate As Boolean
  Public ImageArray As Byte()

  Public Sub New(ByVal ImageType As ReportTypes.ImageTypeEnum,
                  ByVal ImageName As String,
                  ByVal ImageFromTemplate As Boolean,
                  ByVal ImageArray As Byte())
    Me.ImageType = ImageType
    Me.ImageName = ImageName
    Me.ImageFromTemplate = ImageFromTemplate
    Me.ImageArray = ImageArray
  End Sub

  Public Sub Save()
    ' Displays a SaveFileDialog so the user can save the image
    Using sfdImage As New SaveFileDialog()
      sfdImage.Filter =
      "png files (*.png)|*.png|Bmp files (*.bmp)|*.bmp|Jpeg files (*.jpg)|*.jpg"
      ' FilterIndex is 1-based, so the dialog opens with the Bmp filter selected.
      sfdImage.FilterIndex = 2
      sfdImage.RestoreDirectory = True

      sfdImage.FileName = Me.ImageName

      If sfdImage.ShowDialog() = DialogResult.OK Then
        Dim file As String = sfdImage.FileName
        ' Create the ms
        Using ms As New IO.MemoryStream(ImageArray)
          ' Recreate the bitmap
          Using newBitmap As New Bitmap(ms)
            ' Save in the format of the chosen extension
            Select Case IO.Path.GetExtension(file).ToLower
              Case ".png"
                newBitmap.Save(file, System.Drawing.Imaging.ImageFormat.Png)
              Case ".bmp"
                newBitmap.Save(file, System.Drawing.Imaging.ImageFormat.Bmp)
              Case ".jpg"
                newBitmap.Save(file, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Select
          End Using
          ms.Close()
        End Using
      End If
    End Using
  End Sub

  ''' <summary>
  ''' A MaxHeight of zero or less does nothing, and an image no taller than MaxHeight keeps its
  ''' bytes and type. A taller image is resized and always re-encoded as JPEG. For example, an
  ''' 800-pixel-high PNG with MaxHeight 200 ends up as JPEG bytes with ImageType JPG.
  ''' </summary>
  Public Sub Resize(MaxHeight As Integer)
    ' Convert the image to JPG
    ' Resize the image
    If MaxHeight > 0 Then
      Using ms As New IO.MemoryStream(ImageArray)
        ' Recreate the bitmap
        Dim newBitmap As New Bitmap(ms)
        If newBitmap.Size.Height > MaxHeight Then
          Dim resizedBitmap As Bitmap = CoreV4.CoreFunctions.ResizeImage(newBitmap, MaxHeight)
          ' ResizeImage may hand back the same bitmap it was given, so the original is disposed
          ' only when a different instance came back; otherwise the bitmap that is still needed
          ' for Save would be destroyed.
          If resizedBitmap IsNot newBitmap Then newBitmap.Dispose()
          newBitmap = resizedBitmap
          ' convert back to jpg
          Dim newMS As New IO.MemoryStream
          newBitmap.Save(newMS, System.Drawing.Imaging.ImageFormat.Jpeg)
          ' A VB array bound is the upper index, so a stream length of 500 gives 500 bytes at
          ' indexes 0 to 499. The stream is rewound before Read because Save leaves the position
          ' at the end.
          Dim newImageArray(newMS.Length - 1) As Byte
          newMS.Position = 0
          newMS.Read(newImageArray, 0, newMS.Length)
          ' Save the new data
          ImageArray = newImageArray
          ImageType = ReportTypes.ImageTypeEnum.JPG
        End If
        newBitmap.Dispose()
        ms.Close()
      End Using
    End If
  End Sub

End Class
