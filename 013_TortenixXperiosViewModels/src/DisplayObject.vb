' Describes a positioned, styled element placed inside a sub area, plus a small pair type holding
' a table name and a column name. The editable setters report through PropertyChanged and mark the
' element modified only when the value actually changes. The constructor ties the Visible and
' PropertySetter formulas to the new object, records name and type, and then applies SetDefaults.
' Because SetDefaults goes through those same setters, the defaults produce the same notifications
' as an edit would. CloneDisplayObject copies the shared settings onto an object that has already
' been constructed and gives it its own PropertySetter formula.
Imports System.ComponentModel

Public Class DisplayObject
    Inherits ReportElement

    ''' <summary>
    ''' CloneDisplayObject does not copy this, so a clone keeps whatever type its own constructor
    ''' set.
    ''' </summary>
    Private m_DisplayObjectType As DisplayObjectTypeEnum
    Private m_Width As Short
    Private m_Height As Short
    Private m_Opacity As Double
    Private m_HorizOffset As Short
    Private m_VertOffset As Short
    Private m_Background As String
    Private m_Foreground As String
    Private m_HorizontalAlignment As HorizontalAlignmentEnum
    Private m_Angle As Short
    ''' <summary>
    ''' Formula created with this element as its owner; a clone receives a new instance built from
    ''' this one's values rather than this instance.
    ''' </summary>
    Private m_PropertySetter As PropertyFormula

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Description("The Field Type")>
    Public Property DisplayObjectType() As DisplayObjectTypeEnum
        Get
            Return m_DisplayObjectType
        End Get
        Set(ByVal Value As DisplayObjectTypeEnum)
            ' PropertyChanged and SetModified follow only when ChangePropertyValue reports a
            ' change, so assigning the current value again is silent. Every setter below does
            ' the same; HorizontalAlignment compares the field itself.
            If Me.ChangePropertyValue(m_DisplayObjectType, Value) Then
                RaisePropertyChanged("DisplayObjectType")
                SetModified()
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The width of the object")>
    Public Property Width() As Short
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Short)
            If Me.ChangePropertyValue(m_Width, Value) Then
                RaisePropertyChanged("Width")
                SetModified()
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The height of the object")>
    Public Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal Value As Short)
            If Me.ChangePropertyValue(m_Height, Value) Then
                RaisePropertyChanged("Height")
                SetModified()
            End If
        End Set
    End Property


    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The objects Horizontal Alignment")>
    Public Property HorizontalAlignment() As HorizontalAlignmentEnum
        Get
            Return m_HorizontalAlignment
        End Get
        Set(ByVal Value As HorizontalAlignmentEnum)
            ' A change here raises PropertyChanged and marks the object modified.
            If m_HorizontalAlignment <> Value Then
                m_HorizontalAlignment = Value
                RaisePropertyChanged("HorizontalAlignment")
                SetModified()
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The objects Horizontal offset")>
    Public Property HorizOffset() As Short
        Get
            Return m_HorizOffset
        End Get
        Set(ByVal Value As Short)
            If Me.ChangePropertyValue(m_HorizOffset, Value) Then
                RaisePropertyChanged("HorizOffset")
                SetModified()
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The objects Vertical offset")>
    Public Property VertOffset() As Short
        Get
            Return m_VertOffset
        End Get
        Set(ByVal Value As Short)
            If Me.ChangePropertyValue(m_VertOffset, Value) Then
                RaisePropertyChanged("VertOffset")
                SetModified()
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The objects Opacity")>
    Public Property Opacity() As Double
        Get
            Return m_Opacity
        End Get
        Set(ByVal Value As Double)
            If Me.ChangePropertyValue(m_Opacity, Value) Then
                RaisePropertyChanged("Opacity")
                SetModified()
            End If
        End Set
    End Property


    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The objects Display Angle")>
    Public Property Angle() As Short
        Get
            Return m_Angle
        End Get
        Set(ByVal Value As Short)
            If Me.ChangePropertyValue(m_Angle, Value) Then
                RaisePropertyChanged("Angle")
                SetModified()
            End If
        End Set
    End Property


    <Category("Font")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields foreground colour")>
    Public Property Foreground() As String
        Get
            Return m_Foreground
        End Get
        Set(ByVal Value As String)
            If Me.ChangePropertyValue(m_Foreground, Value) Then
                RaisePropertyChanged("Foreground")
                SetModified()
            End If
        End Set
    End Property

    <Category("Appearance")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields background colour")>
    Public Property Background() As String
        Get
            Return m_Background
        End Get
        Set(ByVal Value As String)
            If Me.ChangePropertyValue(m_Background, Value) Then
                RaisePropertyChanged("Background")
                SetModified()
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Set any property value with formula")>
    Public Property PropertySetter() As PropertyFormula
        Get
            Return m_PropertySetter
        End Get
        Set(ByVal Value As PropertyFormula)
            If Me.ChangePropertyValue(m_PropertySetter, Value) Then
                RaisePropertyChanged("PropertySetter")
                SetModified()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetDefaults runs after Name and DisplayObjectType are set. Since it assigns through the
    ''' setters, each default that differs from the zero field value raises PropertyChanged and
    ''' SetModified. For example, Width goes from 0 to 100 and is reported, while Angle is already 0
    ''' and is not.
    ''' </summary>
    Public Sub New(Parent As ReportElement, DisplayObjectType As DisplayObjectTypeEnum, name As String)
        Me.Parent = Parent
        Visible = New BooleanFormula(Me, "Visible", True)

        PropertySetter = New PropertyFormula(Me, "PropertySetter", "")
        Me.Name = name
        Me.DisplayObjectType = DisplayObjectType
        SetDefaults()
    End Sub

    ''' <summary>
    ''' ClonedObject is declared ByRef but is not reassigned; only its properties are written.
    ''' MyBase.Clone copies the ReportElement-level state first. Every later value then passes
    ''' through the clone's setters, so the clone notifies and marks itself modified for each value
    ''' that differs from its own.
    ''' </summary>
    Public Overloads Sub CloneDisplayObject(ByRef ClonedObject As DisplayObject)
        MyBase.Clone(ClonedObject)
        Dim DOClone As DisplayObject = ClonedObject
        ' Visible is handed over by assignment, unlike PropertySetter below, which is rebuilt with
        ' the clone as owner.
        DOClone.Visible = Visible
        DOClone.Width = Width
        DOClone.Height = Height
        DOClone.VertOffset = VertOffset
        DOClone.HorizontalAlignment = HorizontalAlignment
        DOClone.HorizOffset = HorizOffset
        DOClone.Opacity = Opacity
        DOClone.Foreground = Foreground
        DOClone.Background = Background
        DOClone.Angle = Angle
        ' The new formula belongs to the clone but keeps the source's property name, default value
        ' and formula text. Reading PropertyName throws if the source's PropertySetter was set to
        ' Nothing.
        DOClone.PropertySetter = New PropertyFormula(ClonedObject, PropertySetter.PropertyName, PropertySetter.DefaultValue, PropertySetter.FormulaText)
    End Sub


    ''' <summary>
    ''' Starting values for a new object: offsets 1 and 1, left alignment, opacity 1, transparent
    ''' background, black foreground, 100 by 10 size, angle 0. Calling this later resets an existing
    ''' object and marks it modified wherever a value changes.
    ''' </summary>
    Protected Friend Sub SetDefaults()
        VertOffset = 1
        HorizontalAlignment = HorizontalAlignmentEnum.Left
        HorizOffset = 1
        Opacity = 1
        Background = "Transparent"
        Foreground = "Black"
        Width = 100
        Height = 10
        Angle = 0
    End Sub

    ''' <summary>
    ''' The base version returns the concrete runtime type of the instance; being overridable lets a
    ''' subclass report a different type.
    ''' </summary>
    Public Overridable Function GetCommonClassType() As Type
        Return Me.GetType
    End Function

End Class


''' <summary>
''' Plain holder for a table name and a column name, kept in public fields that the constructor sets
''' and callers may overwrite.
''' </summary>
Public Class TableColumnPair

    Public TableName As String
    Public ColumnName As String


    Public Sub New(ByVal TableName As String, ByVal ColumnName As String)
        Me.TableName = TableName
        Me.ColumnName = ColumnName
    End Sub

End Class
