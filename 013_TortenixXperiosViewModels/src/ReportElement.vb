' Defines the designer view models for the report's display objects: text fields, images, basic
' shapes with chart, line and rectangle variants, and sub reports. System.ComponentModel
' attributes decide which members a property grid shows, under which category, and whether they
' can be edited. Each type's clone method first calls its base type's clone (CloneBaseField,
' CloneDisplayObject or the base CloneShape) and then copies its own fields onto a target that the
' caller creates and passes in. GetCommonClassType groups related subclasses under one type; for
' example, every shape here reports BasicShape.
Imports System.ComponentModel

''' <summary>
''' Text display object whose DataValue is the shown text. Only DataValue changes call SetModified;
''' LinkedDetailField and EmbeddedDataFields raise notifications without marking the element
''' modified, and are hidden from the grid.
''' </summary>
Public Class TextField
  Inherits BaseField
  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_LinkedDetailField As String
  Private m_EmbeddedDataFields As Boolean
  Private m_DataValue As String

  <Category("Data")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The text displayed in this field")>
  Public Property DataValue As String
    Get
      Return m_DataValue
    End Get
    Set(value As String)
      ' Notification and SetModified happen only when ChangePropertyValue returns True, so
      ' assigning the same text again marks nothing.
      If ChangePropertyValue(m_DataValue, value) Then
        RaisePropertyChanged("DataValue")
        SetModified()
      End If
    End Set
  End Property

  '============================================================================================================
  '== Public Properties
  '============================================================================================================
  <Browsable(False)>
  Public Property LinkedDetailField As String
    Get
      Return m_LinkedDetailField
    End Get
    Set(value As String)
      If ChangePropertyValue(m_LinkedDetailField, value) Then
        RaisePropertyChanged("LinkedDetailField")
      End If
    End Set
  End Property

  <Browsable(False)>
  Public Property EmbeddedDataFields As Boolean
    Get
      Return m_EmbeddedDataFields
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_EmbeddedDataFields, value) Then
        RaisePropertyChanged("EmbeddedDataFields")
      End If
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As SubArea, DefaultName As String)
    MyBase.New(Parent, DisplayObjectTypeEnum.TextField, DefaultName)
    ' Goes through the property rather than the field, so the change handling can run during
    ' construction.
    DataValue = ""
  End Sub

  Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, DataValue As String)
    ' This overload also passes DataType to BaseField; the text is still held as a string.
    MyBase.New(Parent, DisplayObjectTypeEnum.TextField, DefaultName, DataType)
    Me.DataValue = DataValue
  End Sub

  Public Sub CloneTextField(ClonedTextField As TextField)
    ' Base-field state is copied first. The TextField members follow through their setters, so the
    ' target raises its own notifications and marks itself modified if its text changes.
    CloneBaseField(ClonedTextField)
    ClonedTextField.LinkedDetailField = LinkedDetailField
    ClonedTextField.EmbeddedDataFields = EmbeddedDataFields
    ClonedTextField.DataValue = Me.DataValue
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Function ConvertToDataField() As LocalField
    ' The new LocalField takes this field's parent and name but gets only the BaseField state;
    ' DataValue, LinkedDetailField and EmbeddedDataFields are not carried over.
    Dim NewDataField As New LocalField(Me.Parent, Name)
    MyBase.CloneBaseField(NewDataField)

    Return NewDataField
  End Function

End Class

''' <summary>
''' Image display object that points to an image by key; ImageKey is stored without change
''' notification or checking.
''' </summary>
Public Class BaseImage
  Inherits DisplayObject

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_ImageKey As String

  <Category("Data")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Image Key from the list of loaded Images")>
  Public Property ImageKey As String
    Get
      Return m_ImageKey
    End Get
    Set(value As String)
      m_ImageKey = value
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As ReportElement, Name As String)
    MyBase.New(Parent, DisplayObjectTypeEnum.Image, Name)
  End Sub

  ''' <summary>
  ''' Although this is declared on BaseImage, the clone target must be an ImageDisplay.
  ''' </summary>
  Public Overridable Sub CloneBaseImage(ClonedImageDisplay As ImageDisplay)
    CloneDisplayObject(ClonedImageDisplay)
    ClonedImageDisplay.ImageKey = ImageKey
  End Sub

  ''' <summary>
  ''' ImageDisplay does not override this, so it reports BaseImage too.
  ''' </summary>
  Public Overrides Function GetCommonClassType() As System.Type
    Return GetType(BaseImage)
  End Function
End Class

''' <summary>
''' Adds no state of its own; CloneImageDisplay only forwards to CloneBaseImage.
''' </summary>
Public Class ImageDisplay
  Inherits BaseImage

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As ReportElement, Name As String)
    MyBase.New(Parent, Name)
  End Sub

  Public Overridable Sub CloneImageDisplay(ClonedImageDisplay As ImageDisplay)
    MyBase.CloneBaseImage(ClonedImageDisplay)
  End Sub
End Class

''' <summary>
''' Base for shapes. ShapeType shows as read-only in the grid but is set in code by each subclass
''' constructor; none of the setters raise notifications.
''' </summary>
Public Class BasicShape
  Inherits DisplayObject

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_ShapeType As ShapeTypeEnum
  Private m_BottomSubArea As String
  Private m_BottomVertOffset As Integer

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The Field Type")>
  Public Property ShapeType As ShapeTypeEnum
    Get
      Return m_ShapeType
    End Get
    Set(value As ShapeTypeEnum)
      m_ShapeType = value
    End Set
  End Property

  <Category("Position")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The Area containig the bottom of the shape")>
  Public Property BottomSubArea As String
    Get
      Return m_BottomSubArea
    End Get
    Set(value As String)
      m_BottomSubArea = value
    End Set
  End Property

  <Category("Position")>
  <Browsable(True)>
  <[ReadOnly](True)>
  <Description("The Vertical position of the shape in the Area containing the bottom of the shape")>
  Public Property BottomVertOffset As Integer
    Get
      Return m_BottomVertOffset
    End Get
    Set(value As Integer)
      m_BottomVertOffset = value
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As ReportElement, ShapeType As ShapeTypeEnum, Name As String)
    MyBase.New(Parent, DisplayObjectTypeEnum.Shape, Name)
    Me.m_ShapeType = ShapeType
  End Sub

  ''' <summary>
  ''' Leaves ShapeType at the enum's default value.
  ''' </summary>
  Public Sub New(Parent As ReportElement, Name As String)
    MyBase.New(Parent, DisplayObjectTypeEnum.Shape, Name)
  End Sub

  ''' <summary>
  ''' Subclasses add Overloads of CloneShape with a narrower parameter. The argument's compile-time
  ''' type decides which one runs, so a ChartShape held in a BasicShape variable gets only the
  ''' BasicShape fields.
  ''' </summary>
  Public Overridable Sub CloneShape(ClonedShape As BasicShape)
    CloneDisplayObject(ClonedShape)
    ClonedShape.BottomSubArea = BottomSubArea
    ClonedShape.BottomVertOffset = BottomVertOffset
    ClonedShape.ShapeType = ShapeType
  End Sub

  ''' <summary>
  ''' No shape subclass here overrides this, so charts, lines and rectangles all report BasicShape.
  ''' </summary>
  Public Overrides Function GetCommonClassType() As System.Type
    Return GetType(BasicShape)
  End Function
End Class

''' <summary>
''' Chart shape whose ChartData and BorderStroke carry no grid attributes; the constructor defaults
''' to a border with a Black stroke of thickness 1.
''' </summary>
Public Class ChartShape
  Inherits BasicShape

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_ChartData As Object
  Private m_ChartBorder As Boolean
  Private m_BorderStroke As String
  Private m_BorderStrokeThickness As Double

  Public Property ChartData As Object
    Get
      Return m_ChartData
    End Get
    Set(value As Object)
      m_ChartData = value
    End Set
  End Property

  Public Property BorderStroke As String
    Get
      Return m_BorderStroke
    End Get
    Set(value As String)
      m_BorderStroke = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The border style")>
  Public Property ChartBorder As Boolean
    Get
      Return m_ChartBorder
    End Get
    Set(value As Boolean)
      m_ChartBorder = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The border thickness")>
  Public Property BorderStrokeThickness As Double
    Get
      Return m_BorderStrokeThickness
    End Get
    Set(value As Double)
      m_BorderStrokeThickness = value
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As ReportElement, Name As String)
    ' The base constructor gets NotSet, and the concrete type is set afterwards through the plain
    ' ShapeType setter; Line and Rectangle follow the same pattern.
    MyBase.New(Parent, ShapeTypeEnum.NotSet, Name)
    Me.ShapeType = ShapeTypeEnum.Chart
    Me.ChartBorder = True
    Me.BorderStroke = "Black"
    Me.BorderStrokeThickness = 1
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Overloads Sub CloneShape(ClonedShape As ChartShape)
    ' ChartData is not copied, so the target keeps its own.
    MyBase.CloneShape(ClonedShape)
    ClonedShape.ChartBorder = ChartBorder
    ClonedShape.BorderStroke = BorderStroke
    ClonedShape.BorderStrokeThickness = BorderStrokeThickness
  End Sub

End Class

''' <summary>
''' Line shape whose LineShapeType setter reshapes it: Horizontal forces height 1 and Vertical
''' forces width 1, each with a length of at least 10; Free changes no size.
''' </summary>
Public Class LineShape
  Inherits BasicShape

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_LineShapeType As LineShapeTypeEnum

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Line Type")>
  Public Property LineShapeType As LineShapeTypeEnum
    Get
      Return m_LineShapeType
    End Get
    Set(value As LineShapeTypeEnum)
      Select Case value
        Case LineShapeTypeEnum.Horizontal
          If Me.m_LineShapeType = LineShapeTypeEnum.Vertical Then
            Width = Height
          End If
          If Width < 10 Then
            Width = 10
          End If
          ' With height 1 the bottom stays in the parent's area; the Vertical branch leaves
          ' BottomSubArea unchanged.
          BottomSubArea = Parent.Name
          Height = 1
        Case LineShapeTypeEnum.Vertical
          If Me.m_LineShapeType = LineShapeTypeEnum.Horizontal Then
            Height = Width
          End If
          If Height < 10 Then
            Height = 10
          End If
          Width = 1
      End Select
      ' Stored last, because the swap tests above compare against the previous type.
      m_LineShapeType = value
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As ReportElement, Name As String)
    MyBase.New(Parent, ShapeTypeEnum.NotSet, Name)
    Me.ShapeType = ShapeTypeEnum.Line
    ' Goes through the setter; Free matches no Case, so no size is changed.
    Me.LineShapeType = LineShapeTypeEnum.Free
  End Sub

  Public Sub New(Parent As ReportElement, Name As String, LineShapeType As LineShapeTypeEnum)
    MyBase.New(Parent, ShapeTypeEnum.NotSet, Name)
    Me.ShapeType = ShapeTypeEnum.Line
    ' A Horizontal or Vertical argument applies the size rules during construction.
    Me.LineShapeType = LineShapeType
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Overloads Sub CloneShape(ClonedShape As LineShape)
    MyBase.CloneShape(ClonedShape)
    ' Assigned after the base clone, so the target's setter applies the Horizontal or Vertical
    ' size rules to whatever size the target has at that point.
    ClonedShape.LineShapeType = LineShapeType
  End Sub

End Class

''' <summary>
''' Rectangle shape with corner radii held as Int16 and stored without notification.
''' </summary>
Public Class RectangleShape
  Inherits BasicShape

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_RadiusX As Int16
  Private m_RadiusY As Int16

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Rectangles Corner Radius X Value")>
  Public Property RadiusX As Int16
    Get
      Return m_RadiusX
    End Get
    Set(value As Int16)
      m_RadiusX = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The Rectangles Corner Radius Y Value")>
  Public Property RadiusY As Int16
    Get
      Return m_RadiusY
    End Get
    Set(value As Int16)
      m_RadiusY = value
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As ReportElement, Name As String)
    MyBase.New(Parent, ShapeTypeEnum.NotSet, Name)
    Me.ShapeType = ShapeTypeEnum.Rectangle
    RadiusX = 0
    m_RadiusY = 0
  End Sub

  Public Sub New(Parent As ReportElement, Name As String, RadiusX As Int16)
    MyBase.New(Parent, ShapeTypeEnum.NotSet, Name)
    Me.ShapeType = ShapeTypeEnum.Rectangle
    Me.RadiusX = RadiusX
    m_RadiusY = RadiusY
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Overloads Sub CloneShape(ClonedShape As RectangleShape)
    MyBase.CloneShape(ClonedShape)
    ClonedShape.RadiusX = RadiusX
    ClonedShape.RadiusY = RadiusY
  End Sub

End Class

''' <summary>
''' Display object that embeds an InsightSubReport and takes its name from it.
''' </summary>
Public Class SubReport
  Inherits DisplayObject

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_Data As Object
  Private m_HeightCanGrow As Boolean
  Private m_WidthCanGrow As Boolean
  Private m_EvaluateDuring As ReportStageEnum
  Private m_InsightSubReport As InsightSubReport

  <Category("Data")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The datasource column name bound to this field")>
  Public Property Data As Object
    Get
      Return m_Data
    End Get
    Set(value As Object)
      m_Data = value
    End Set
  End Property

  <Category("Behavior")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("Set to true if field width can grow to fit content")>
  Public Property WidthCanGrow As Boolean
    Get
      Return m_WidthCanGrow
    End Get
    Set(value As Boolean)
      m_WidthCanGrow = value
    End Set
  End Property

  <Category("Behavior")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("Set to true if field height can grow to fit content")>
  Public Property HeightCanGrow As Boolean
    Get
      Return m_HeightCanGrow
    End Get
    Set(value As Boolean)
      m_HeightCanGrow = value
    End Set
  End Property

  <Category("Design")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The stage of the report production when the data is evaluated")>
  Public Property EvaluateDuring As ReportStageEnum
    Get
      Return m_EvaluateDuring
    End Get
    Set(value As ReportStageEnum)
      m_EvaluateDuring = value
    End Set
  End Property


  Public Property InsightSubReport As InsightSubReport
    Get
      Return m_InsightSubReport
    End Get
    Set(value As InsightSubReport)
      m_InsightSubReport = value
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As SubArea, InsightSubReport As InsightSubReport)
    ' InsightSubReport must not be Nothing, because its Name is read for the base constructor
    ' call.
    MyBase.New(Parent, DisplayObjectTypeEnum.SubReport, InsightSubReport.Name)
    Me.InsightSubReport = InsightSubReport
    SetDefaults()
  End Sub

  ''' <summary>
  ''' Has the same signature as the base SetDefaults and is declared Overloads, so it hides the base
  ''' by signature: a call through a DisplayObject reference runs only the base version. This one
  ''' calls the base first, then empties Data and turns off both grow flags.
  ''' </summary>
  Protected Friend Overloads Sub SetDefaults()
    MyBase.SetDefaults()
    ' EvaluateDuring is not reset here and keeps its enum default until it is set.
    Data = ""
    HeightCanGrow = False
    WidthCanGrow = False
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Overloads Sub CloneSubReport(ClonedSubReport As SubReport)
    ' Copies all five SubReport members after the display-object state, including the
    ' InsightSubReport link.
    CloneDisplayObject(ClonedSubReport)
    ClonedSubReport.Data = Data
    ClonedSubReport.WidthCanGrow = WidthCanGrow
    ClonedSubReport.HeightCanGrow = HeightCanGrow
    ClonedSubReport.EvaluateDuring = EvaluateDuring
    ClonedSubReport.InsightSubReport = Me.InsightSubReport
  End Sub

  Public Overrides Function GetCommonClassType() As System.Type
    Return GetType(SubReport)
  End Function

End Class
