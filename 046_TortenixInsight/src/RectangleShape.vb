Option Explicit On
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' A basic rectangle.
''' </summary>
Public Class RectangleShape
    Inherits BasicShape

    ''' <summary>
    ''' Short, so each radius is limited to -32768 through 32767; nothing here checks the range.
    ''' </summary>
    Private m_RadiusX As Short
    <CategoryAttribute("Design"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("The Rectangles Corner Radius X Value")> _
    Public Property RadiusX() As Short
        Get
            Return m_RadiusX
        End Get
        Set(ByVal Value As Short)
            m_RadiusX = Value
        End Set
    End Property

    Private m_RadiusY As Short
    <CategoryAttribute("Design"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("The Rectangles Corner Radius Y Value")> _
    Public Property RadiusY() As Short
        Get
            Return m_RadiusY
        End Get
        Set(ByVal Value As Short)
            m_RadiusY = Value
        End Set
    End Property

    ''' <summary>
    ''' A basic rectangle.
    ''' </summary>
    ''' <param name="Name">The name of the field shape</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
        MyBase.ShapeType = ReportTypes.ShapeTypeEnum.Rectangle
        ' Both radii start at 0, giving corners with no rounding.
        Me.RadiusX = 0
        m_RadiusY = 0
    End Sub

    ''' <summary>
    ''' A basic rectangle.
    ''' </summary>
    ''' <param name="Parent">The sub area containing the shape</param>
    ''' <param name="Name">The name of the field shape</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String, ByVal RadiusX As Short)
        ' Only RadiusX comes from the argument; RadiusY stays 0 in this overload.
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
        MyBase.ShapeType = ReportTypes.ShapeTypeEnum.Rectangle
        Me.RadiusX = RadiusX
        m_RadiusY = Me.RadiusY
    End Sub

    ''' <summary>
    ''' Clones this rectangle shape to the passed cloned rectangle shape
    ''' </summary>
    ''' <param name="ClonedShape">The object to clone to</param>
    Public Overloads Sub CloneShape(ByVal ClonedShape As RectangleShape)
        ' Shape fields first, then the two radii.
        MyBase.CloneShape(ClonedShape)
        ClonedShape.RadiusX = RadiusX
        ClonedShape.RadiusY = RadiusY
    End Sub

End Class
