Imports System.Drawing
Imports System.Drawing.Design
Imports System.ComponentModel

''' <summary>
''' A basic image
''' </summary>
Public Class BaseImage
    Inherits DisplayObject

    ''' <summary>
    ''' Holds a key into the list of loaded images, not the image itself; the editor attribute below
    ''' picks the key.
    ''' </summary>
    Private m_ImageKey As String
    <CategoryAttribute("Data"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("The Image Key from the list of loaded Images"), _
        Editor(GetType(PropertyEditorImage), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ImageKey() As String
        Get
            Return m_ImageKey
        End Get
        Set(ByVal Value As String)
            m_ImageKey = Value
        End Set
    End Property

    ''' <summary>
    ''' A basic image
    ''' </summary>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Image, Name)
    End Sub

    ''' <summary>
    ''' Clones this image display object to the passed on cloned image display object
    ''' </summary>
    ''' <param name="ClonedImageDisplay">The object to clone to</param>
    Public Overridable Overloads Sub CloneBaseImage(ByVal ClonedImageDisplay As ImageDisplay)
        ' Copies the display object fields before the key.
        Call MyBase.CloneDisplayObject(ClonedImageDisplay)
        ClonedImageDisplay.ImageKey = ImageKey
    End Sub

    ''' <summary>
    ''' ImageDisplay does not override this, so it returns BaseImage as well.
    ''' </summary>
    Public Overrides Function GetCommonClassType() As Type
        Return GetType(BaseImage)
    End Function
End Class

''' <summary>
''' A typical image
''' </summary>
Public Class ImageDisplay
    Inherits BaseImage

    ''' <summary>
    ''' A typical image
    ''' </summary>
    ''' <param name="Parent">The Sub Area</param>
    ''' <param name="Name">The object name</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        ' Adds nothing here; the Image display object type is set by BaseImage.
        MyBase.New(Parent, Name)
    End Sub

    ''' <summary>
    ''' Clones this image display object to the passed on cloned image display object
    ''' </summary>
    ''' <param name="ClonedImageDisplay">The object to clone to</param>
    Public Overridable Overloads Sub CloneImageDisplay(ByVal ClonedImageDisplay As ImageDisplay)
        ' ImageDisplay has no fields of its own, so cloning is just the base image copy.
        Call MyBase.CloneBaseImage(ClonedImageDisplay)
    End Sub

End Class
