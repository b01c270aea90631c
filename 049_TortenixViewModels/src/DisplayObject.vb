''' <summary>
''' Base for objects placed on a sub area, holding layout, colours, a Visible formula and a
''' PropertySetter formula that starts empty. The constructor sets the parent, name and type, then
''' SetDefaults: offsets 1, width 100, height 10, left aligned, opacity 1, black on transparent,
''' angle 0. Every property setter goes through ChangePropertyValue and raises PropertyChanged and
''' SetModified only when that returns True, and SetDefaults uses the same setters.
''' CloneDisplayObject copies these values onto an already built object and creates a new
''' PropertySetter bound to the clone, and SubArea.Clone calls it through type-specific clone
''' methods.
''' </summary>
Public Class DisplayObject
  Inherits ReportElement

  Public Sub New(ByVal Parent As ReportElement, ByVal DisplayObjectType As DisplayObjectTypeEnum, ByVal name As String)
    Me.Parent = Parent
    Me.Visible = New Tortenix.ViewModels.BooleanFormula(Me, "Visible", True)
    Me.PropertySetter = New Tortenix.ViewModels.PropertyFormula(Me, "PropertySetter", "")
    Me.Name = name
    Me.DisplayObjectType = DisplayObjectType
    SetDefaults()
  End Sub

  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(True)> _
  <System.ComponentModel.Description("The Field Type")> _
  Public Property DisplayObjectType() As DisplayObjectTypeEnum
    Get
      Return Me.m_DisplayObjectType
    End Get
    Set(ByVal Value As DisplayObjectTypeEnum)
      If Me.ChangePropertyValue(Me.m_DisplayObjectType, Value, "") = True Then
        Me.RaisePropertyChanged("DisplayObjectType")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_DisplayObjectType As DisplayObjectTypeEnum

  <System.ComponentModel.Category("Design")> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.ReadOnly(False)> _
   <System.ComponentModel.Description("The width of the object")> _
   Public Property Width() As Int16
    Get
      Return Me.m_Width
    End Get
    Set(ByVal Value As Int16)
      If Me.ChangePropertyValue(Me.m_Width, Value, "") = True Then
        Me.RaisePropertyChanged("Width")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_Width As Int16

  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The height of the object")> _
  Public Property Height() As Int16
    Get
      Return Me.m_Height
    End Get
    Set(ByVal Value As Int16)
      If Me.ChangePropertyValue(Me.m_Height, Value, "") = True Then
        Me.RaisePropertyChanged("Height")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_Height As Int16

  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The objects Horizontal Alignment")> _
  Public Property HorizontalAlignment() As HorizontalAlignmentEnum
    Get
      Return Me.m_HorizontalAlignment
    End Get
    Set(ByVal Value As HorizontalAlignmentEnum)
      ' This setter follows the same ChangePropertyValue pattern as the others.
      If Me.ChangePropertyValue(Me.m_HorizontalAlignment, Value, "") = True Then
        Me.RaisePropertyChanged("HorizontalAlignment")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_HorizontalAlignment As HorizontalAlignmentEnum
  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The objects Horizontal offset")> _
  Public Property HorizOffset() As Int16
    Get
      Return Me.m_HorizOffset
    End Get
    Set(ByVal Value As Int16)
      If Me.ChangePropertyValue(Me.m_HorizOffset, Value, "") = True Then
        Me.RaisePropertyChanged("HorizOffset")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_HorizOffset As Int16

  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The objects Vertical offset")> _
  Public Property VertOffset() As Int16
    Get
      Return Me.m_VertOffset
    End Get
    Set(ByVal Value As Int16)
      If Me.ChangePropertyValue(Me.m_VertOffset, Value, "") = True Then
        Me.RaisePropertyChanged("VertOffset")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_VertOffset As Int16

  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The objects Opacity")> _
  Public Property Opacity() As Double
    Get
      Return Me.m_Opacity
    End Get
    Set(ByVal Value As Double)
      If Me.ChangePropertyValue(Me.m_Opacity, Value, "") = True Then
        Me.RaisePropertyChanged("Opacity")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_Opacity As Double
  <System.ComponentModel.Category("Design")> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.ReadOnly(False)> _
   <System.ComponentModel.Description("The objects Display Angle")> _
   Public Property Angle() As Int16
    Get
      Return Me.m_Angle
    End Get
    Set(ByVal Value As Int16)
      If Me.ChangePropertyValue(Me.m_Angle, Value, "") = True Then
        Me.RaisePropertyChanged("Angle")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_Angle As Int16

  <System.ComponentModel.Category("Font")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The fields foreground colour")> _
  Public Property Foreground() As String
    Get
      Return Me.m_Foreground
    End Get
    Set(ByVal Value As String)
      If Me.ChangePropertyValue(Me.m_Foreground, Value, "") = True Then
        Me.RaisePropertyChanged("Foreground")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_Foreground As String

  <System.ComponentModel.Category("Appearance")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("The fields background colour")> _
  Public Property Background() As String
    Get
      Return Me.m_Background
    End Get
    Set(ByVal Value As String)
      If Me.ChangePropertyValue(Me.m_Background, Value, "") = True Then
        Me.RaisePropertyChanged("Background")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_Background As String

  <System.ComponentModel.Category("Design")> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.ReadOnly(False)> _
   <System.ComponentModel.Description("Set any property value with formula")> _
   Public Property PropertySetter() As PropertyFormula
    Get
      Return Me.m_PropertySetter
    End Get
    Set(ByVal Value As PropertyFormula)
      If Me.ChangePropertyValue(Me.m_PropertySetter, Value, "") = True Then
        Me.RaisePropertyChanged("PropertySetter")
        Me.SetModified()
      End If
    End Set
  End Property
  Private m_PropertySetter As PropertyFormula

  Public Sub CloneDisplayObject(ByRef ClonedObject As DisplayObject)
    MyBase.Clone(ClonedObject)
    With CType(ClonedObject, DisplayObject)
      .Visible = Me.Visible
      .Width = Me.Width
      .Height = Me.Height
      .VertOffset = Me.VertOffset
      .HorizontalAlignment = Me.HorizontalAlignment
      .HorizOffset = Me.HorizOffset
      .Opacity = Me.Opacity
      .Foreground = Me.Foreground
      .Background = Me.Background
      .Angle = Me.Angle
      .PropertySetter = New PropertyFormula(ClonedObject, Me.PropertySetter.PropertyName, Me.PropertySetter.DefaultValue, Me.PropertySetter.FormulaText)
    End With
  End Sub
  Protected Friend Sub SetDefaults()
    Me.VertOffset = 1
    Me.HorizontalAlignment = HorizontalAlignmentEnum.Left
    Me.HorizOffset = 1
    Me.Opacity = 1.0
    Me.Background = "Transparent"
    Me.Foreground = "Black"
    Me.Width = 100
    Me.Height = 10
    Me.Angle = 0
  End Sub

  Public Overridable Function GetCommonClassType() As System.Type
    Return Me.GetType
  End Function
End Class
