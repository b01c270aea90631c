Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Drawing.Design

''' <summary>
''' A basic shape.
''' </summary>
Public Class BasicShape
    Inherits DisplayObject

    ''' <summary>
    ''' Read-only in the property grid; subclasses set it after construction through
    ''' MyBase.ShapeType.
    ''' </summary>
    Private m_ShapeType As ReportTypes.ShapeTypeEnum
    <CategoryAttribute("Design"), _
    BrowsableAttribute(True), _
    ReadOnlyAttribute(True), _
    DescriptionAttribute("The Field Type")> _
    Public Property ShapeType() As ReportTypes.ShapeTypeEnum
        Get
            Return m_ShapeType
        End Get
        Set(ByVal Value As ReportTypes.ShapeTypeEnum)
            m_ShapeType = Value
        End Set
    End Property

    ''' <summary>
    ''' Name of the area holding the bottom of the shape; a horizontal LineShape sets it to its
    ''' parent's name.
    ''' </summary>
    Private m_BottomSubArea As String
    <CategoryAttribute("Position"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(True), _
        DescriptionAttribute("The Area containig the bottom of the shape")> _
    Public Property BottomSubArea() As String
        Get
            Return m_BottomSubArea
        End Get
        Set(ByVal Value As String)
            m_BottomSubArea = Value
        End Set
    End Property

    Private m_BottomVertOffset As Integer
    <CategoryAttribute("Position"), _
    BrowsableAttribute(True), _
    ReadOnlyAttribute(True), _
    DescriptionAttribute("The Vertical position of the shape in the Area containing the bottom of the shape")> _
    Public Property BottomVertOffset() As Integer
        Get
            Return m_BottomVertOffset
        End Get
        Set(ByVal Value As Integer)
            m_BottomVertOffset = Value
        End Set
    End Property

    ''' <summary>
    ''' A basic shape.
    ''' </summary>
    ''' <param name="Parent">The sub area containing the shape</param>
    ''' <param name="ShapeType">The type of shape this is</param>
    ''' <param name="Name">The name of the field shape</param>
    Sub New(ByVal Parent As ReportElement, ByVal ShapeType As ReportTypes.ShapeTypeEnum, ByVal Name As String)
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
        ' Sets the field directly, so no setter logic runs.
        m_ShapeType = ShapeType
    End Sub

    ''' <summary>
    ''' A basic shape.
    ''' </summary>
    ''' <param name="Parent">The sub area containing the shape</param>
    ''' <param name="Name">The names of the field shape</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        ' Leaves ShapeType at its enum default; subclasses set it after this call.
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
    End Sub

    ''' <summary>
    ''' Clones this shape to the passed cloned shape
    ''' </summary>
    ''' <param name="ClonedShape">The object to clone to</param>
    Public Overridable Overloads Sub CloneShape(ByVal ClonedShape As BasicShape)
        ' Copies display object fields first, then the bottom position and the shape type.
        MyBase.CloneDisplayObject(ClonedShape)
        ClonedShape.BottomSubArea = BottomSubArea
        ClonedShape.BottomVertOffset = BottomVertOffset
        ClonedShape.ShapeType = ShapeType
    End Sub

    Public Overrides Function GetCommonClassType() As Type
        Return GetType(BasicShape)
    End Function

End Class
