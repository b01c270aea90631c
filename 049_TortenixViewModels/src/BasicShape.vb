' Shape display objects: BasicShape carries the shape kind and where the shape's bottom lies, and
' the chart, line and rectangle classes add their own settings. Cloning is layered: each
' CloneShape calls the one below it, and the lowest calls CloneDisplayObject before copying shape
' fields. Because the subclass CloneShape methods are Overloads with a narrower parameter, the
' compile-time types of receiver and argument decide which one runs; through BasicShape-typed
' references only the common fields are copied.
Imports System.ComponentModel

Public Class BasicShape
    Inherits DisplayObject

    Private m_ShapeType As ShapeTypeEnum
    ''' <summary>
    ''' ReadOnly(True) only blocks editing in property grids; code can still set ShapeType, as the
    ''' subclass constructors and CloneShape do.
    ''' </summary>
    <Category("Design"),
      Browsable(True),
      [ReadOnly](True),
      Description("The Field Type")>
    Public Property ShapeType As ShapeTypeEnum
        Get
            Return m_ShapeType
        End Get
        Set(ByVal value As ShapeTypeEnum)
            m_ShapeType = value
        End Set
    End Property

    ''' <summary>
    ''' Horizontal lines set this to their parent's name.
    ''' </summary>
    <Category("Position"),
      Browsable(True),
      [ReadOnly](True),
      Description("The Area containig the bottom of the shape")>
    Public Property BottomSubArea As String

    <Category("Position"),
      Browsable(True),
      [ReadOnly](True),
      Description("The Vertical position of the shape in the Area containing the bottom of the shape")>
    Public Property BottomVertOffset As Integer

    Public Sub New(ByVal Parent As ReportElement,
                   ByVal ShapeType As ShapeTypeEnum,
                   ByVal Name As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.Shape, Name)
        Me.m_ShapeType = ShapeType
    End Sub

    ''' <summary>
    ''' This overload leaves ShapeType at the enum's zero value.
    ''' </summary>
    Public Sub New(ByVal Parent As ReportElement,
                   ByVal Name As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.Shape, Name)
    End Sub

    Public Overridable Sub CloneShape(ByVal ClonedShape As BasicShape)
        Me.CloneDisplayObject(ClonedShape)
        ClonedShape.BottomSubArea = Me.BottomSubArea
        ClonedShape.BottomVertOffset = Me.BottomVertOffset
        ClonedShape.ShapeType = Me.ShapeType
    End Sub

    Public Overrides Function GetCommonClassType() As System.Type
        Return GetType(BasicShape)
    End Function

End Class

Public Class ChartShape
    Inherits BasicShape

    Private m_ChartData As Object
    Public Property ChartData() As Object
        Get
            Return Me.m_ChartData
        End Get
        Set(ByVal value As Object)
            Me.m_ChartData = value
        End Set
    End Property

    <Category("Design"),
     Browsable(True),
     [ReadOnly](False),
     Description("The border style")>
    Public Property ChartBorder() As Boolean

    Private m_BorderStroke As String
    Public Property BorderStroke() As String
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal value As String)
            m_BorderStroke = value
        End Set
    End Property

    <Category("Design"),
     Browsable(True),
     [ReadOnly](False),
     Description("The border thickness")>
    Public Property BorderStrokeThickness() As Double

    ''' <summary>
    ''' New charts start with a Black border of thickness 1.0.
    ''' </summary>
    Public Sub New(ByVal Parent As ReportElement,
                   ByVal Name As String)
        MyBase.New(Parent, ShapeTypeEnum.Chart, Name)

        Me.ShapeType = ShapeTypeEnum.Chart
        Me.ChartBorder = True
        Me.BorderStroke = "Black"
        Me.BorderStrokeThickness = 1.0
    End Sub

    Public Overloads Sub CloneShape(ByVal ClonedShape As ChartShape)
        MyBase.CloneShape(ClonedShape)
        ClonedShape.ChartBorder = Me.ChartBorder
        ClonedShape.BorderStroke = Me.BorderStroke
        ClonedShape.BorderStrokeThickness = Me.BorderStrokeThickness
    End Sub
End Class

Public Class LineShape
    Inherits BasicShape

    Private m_LineShapeType As LineShapeTypeEnum
    <Category("Design"),
      Browsable(True),
      [ReadOnly](False),
      Description("The Line Type")>
    Public Property LineShapeType As LineShapeTypeEnum
        Get
            Return m_LineShapeType
        End Get
        Set(ByVal Value As LineShapeTypeEnum)
            Select Case Value
                Case LineShapeTypeEnum.Horizontal
                    If Me.m_LineShapeType = LineShapeTypeEnum.Vertical Then
                        Me.Width = Me.Height
                    End If
                    If Me.Width < 10 Then
                        Me.Width = 10
                    End If
                    ' Requires Parent to be set; the horizontal line's bottom is placed in its own
                    ' parent area.
                    Me.BottomSubArea = Me.Parent.Name
                    Me.Height = 1
                Case LineShapeTypeEnum.Vertical
                    If Me.m_LineShapeType = LineShapeTypeEnum.Horizontal Then
                        Me.Height = Me.Width
                    End If
                    If Me.Height < 10 Then
                        Me.Height = 10
                    End If
                    Me.Width = 1
            End Select
            m_LineShapeType = Value
        End Set
    End Property

    Public Sub New(ByVal Parent As ReportElement,
                   ByVal Name As String)
        MyBase.New(Parent, ShapeTypeEnum.Line, Name)

        Me.ShapeType = ShapeTypeEnum.Line
        ' Free leaves the size from the base constructor untouched, while the other constructor
        ' given Horizontal or Vertical resizes immediately.
        Me.LineShapeType = LineShapeTypeEnum.Free
    End Sub

    Public Sub New(ByVal Parent As ReportElement,
            ByVal Name As String,
            ByVal LineShapeType As LineShapeTypeEnum)
        MyBase.New(Parent, ShapeTypeEnum.Line, Name)

        Me.ShapeType = ShapeTypeEnum.Line
        Me.LineShapeType = LineShapeType
    End Sub

    Public Overloads Sub CloneShape(ByVal ClonedShape As LineShape)
        MyBase.CloneShape(ClonedShape)
        ' Assigned through the setter, so the orientation rules run on the clone with its own
        ' current type as the old one, and a Horizontal type replaces the copied BottomSubArea
        ' with the clone's parent name.
        ClonedShape.LineShapeType = Me.LineShapeType
    End Sub

End Class

Public Class RectangleShape
    Inherits BasicShape

    Private m_RadiusX As Short
    <Category("Design"),
     Browsable(True),
     [ReadOnly](False),
     Description("The Rectangles Corner Radius X Value")>
    Public Property RadiusX() As Short
        Get
            Return m_RadiusX
        End Get
        Set(ByVal Value As Short)
            m_RadiusX = Value
        End Set
    End Property

    Private m_RadiusY As Short
    <Category("Design"),
     Browsable(True),
     [ReadOnly](False),
     Description("The Rectangles Corner Radius Y Value")>
    Public Property RadiusY() As Short
        Get
            Return m_RadiusY
        End Get
        Set(ByVal Value As Short)
            m_RadiusY = Value
        End Set
    End Property

    Public Sub New(ByVal Parent As ReportElement,
                   ByVal Name As String)
        MyBase.New(Parent, ShapeTypeEnum.Rectangle, Name)

        Me.ShapeType = ShapeTypeEnum.Rectangle
        Me.RadiusX = 0
        Me.m_RadiusY = 0
    End Sub

    Public Sub New(ByVal Parent As ReportElement,
              ByVal Name As String,
              ByVal RadiusX As Short)
        MyBase.New(Parent, ShapeTypeEnum.Rectangle, Name)

        Me.ShapeType = ShapeTypeEnum.Rectangle
        ' One value sets both radii: RadiusX 5 gives X 5 and Y 5.
        Me.RadiusX = RadiusX
        Me.m_RadiusY = RadiusX
    End Sub

    Public Overloads Sub CloneShape(ByVal ClonedShape As RectangleShape)
        MyBase.CloneShape(ClonedShape)
        ClonedShape.RadiusX = Me.RadiusX
        ClonedShape.RadiusY = Me.RadiusY
    End Sub


End Class
