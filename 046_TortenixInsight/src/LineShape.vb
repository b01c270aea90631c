Option Explicit On
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' A basic line.
''' </summary>
Public Class LineShape
    Inherits BasicShape

    Private m_LineShapeType As ReportTypes.LineShapeTypeEnum
    <CategoryAttribute("Design"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("The Line Type")> _
    Public Property LineShapeType() As ReportTypes.LineShapeTypeEnum
        Get
            Return m_LineShapeType
        End Get
        Set(ByVal Value As ReportTypes.LineShapeTypeEnum)
            Select Case Value

                ' Free lines keep their current size.
                Case ReportTypes.LineShapeTypeEnum.Free


                Case ReportTypes.LineShapeTypeEnum.Horizontal
                    If m_LineShapeType = ReportTypes.LineShapeTypeEnum.Vertical Then Width = Height
                    ' Enforces a minimum length of 10 along the line.
                    If Width < 10 Then Width = 10
                    ' Reads Parent.Name, so Parent must be set before a line is made horizontal.
                    BottomSubArea = Parent.Name
                    Height = 1

                Case ReportTypes.LineShapeTypeEnum.Vertical
                    If m_LineShapeType = ReportTypes.LineShapeTypeEnum.Horizontal Then Height = Width
                    If Height < 10 Then Height = 10
                    Width = 1


                Case Else

            End Select
            m_LineShapeType = Value
        End Set
    End Property

    ''' <summary>
    ''' A basic line.
    ''' </summary>
    ''' <param name="Parent">The sub area containing the shape</param>
    ''' <param name="Name">The names of the line shape</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
        MyBase.ShapeType = ReportTypes.ShapeTypeEnum.Line
        ' Goes through the setter; for Free it only stores the value.
        Me.LineShapeType = ReportTypes.LineShapeTypeEnum.Free
    End Sub

    ''' <summary>
    ''' A basic line.
    ''' </summary>
    ''' <param name="Parent">The sub area containing the shape</param>
    ''' <param name="Name">The names of the line shape</param>
    ''' <param name="LineShapeType">The type of line</param>
    Sub New(ByVal Parent As ReportElement, ByVal Name As String, ByVal LineShapeType As ReportTypes.LineShapeTypeEnum)
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.Shape, Name)
        MyBase.ShapeType = ReportTypes.ShapeTypeEnum.Line
        Me.LineShapeType = LineShapeType
    End Sub

    ''' <summary>
    ''' Clones this line shape to the passed cloned line shape
    ''' </summary>
    ''' <param name="ClonedShape">The object to clone to</param>
    Public Overloads Sub CloneShape(ByVal ClonedShape As LineShape)
        MyBase.CloneShape(ClonedShape)
        ' Runs the setter on the clone, so a Horizontal or Vertical type reapplies the minimum
        ' length and the thickness of 1 to the clone.
        ClonedShape.LineShapeType = LineShapeType

    End Sub
End Class
