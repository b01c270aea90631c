' Represents one band inside an area: a height, keep-together and can-grow flags, a Visible
' formula, a NewPage formula, and the display objects placed on it. AreaBase sums VisibleHeight
' across its sub areas, which is this sub area's height when its Visible formula passes for the
' row and 0 otherwise. Changing Height notifies the parent area through RefeshHeight, so a sub
' area needs its parent before its height is set. Clone rebuilds the display objects according to
' their type.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Public Class SubArea
    Inherits ReportElement

  ''' <summary>
  ''' Leaves Parent unset, the height at 0 and no name, so Height must not be assigned until a
  ''' parent is attached.
  ''' </summary>
  Public Sub New()
    Me.Visible = New Tortenix.ViewModels.BooleanFormula(Me, "Visible", True)
    Me.NewPage = New Tortenix.ViewModels.BooleanFormula(Me, "NewPage", False)
  End Sub
  Public Sub New(ByVal Parent As AreaBase)
    Me.Parent = Parent
    Me.Visible = New Tortenix.ViewModels.BooleanFormula(Me, "Visible", True)
    Me.NewPage = New Tortenix.ViewModels.BooleanFormula(Me, "NewPage", False)
    Me.m_Height = 15
    Me.m_HeightCanGrow = False
    Me.m_KeepTogether = True
    Me.Name = "*"
  End Sub

  ''' <summary>
  ''' The setter has no equality check, so it raises PropertyChanged, calls the parent's
  ''' RefeshHeight and marks the object modified on every assignment, even of the same value. The
  ''' value is kept in an Integer field and read back through CShort.
  ''' </summary>
  <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("The height of the Sub Area")> _
  Public Property Height() As Int16
    Get
      Return CShort(Me.m_Height)
    End Get
    Set(ByVal Value As Int16)
      Me.m_Height = Value
      Me.RaisePropertyChanged("Height")
      Me.Parent.RefeshHeight()
      Me.SetModified()
    End Set
  End Property
  Private m_Height As Integer

  ''' <summary>
  ''' The height less 2; the default 15 gives 13. It is declared without a type, so callers receive
  ''' an Object.
  ''' </summary>
  <Browsable(False)> _
  Public ReadOnly Property DesignHeight()
    Get
      Return Me.Height - 2
    End Get
  End Property

  <Browsable(False)> _
  Default Public ReadOnly Property VisibleHeight(ByVal EvaluatorAssembly As Object, ByVal DataRow As System.Data.DataRow) As Int16
    Get
      If Me.Visible(EvaluatorAssembly, DataRow) = True Then
        Return CShort(Me.m_Height)
      Else
        Return 0
      End If
    End Get
  End Property

  <Category("Behavior")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("Set to true if area height can grow to fit content")> _
  Public Property HeightCanGrow() As Boolean
    Get
      Return m_HeightCanGrow
    End Get
    Set(ByVal value As Boolean)
      m_HeightCanGrow = value
    End Set
  End Property
  Private m_HeightCanGrow As Boolean

  ''' <summary>
  ''' Assigning .Height calls the clone's Parent.RefeshHeight, so the clone must already have its
  ''' parent, as AreaBase.Clone arranges.
  ''' </summary>
  Public Overrides Sub Clone(ByVal ClonedObject As Object)
    MyBase.Clone(ClonedObject)
    With CType(ClonedObject, SubArea)
      .Visible = Me.Visible
      .Height = Me.Height
      .HeightCanGrow = Me.HeightCanGrow
      .KeepTogether = Me.KeepTogether
      .NewPage = Me.NewPage
      ' Each object is rebuilt as its concrete class parented to the clone, then filled by that
      ' class's own clone method and appended. DisplayObjectType must match the runtime class or
      ' the CType throws, and any type not listed here is not copied.
      For Each DispObj In Me.DisplayObjects
        Select Case DispObj.DisplayObjectType
          Case DisplayObjectTypeEnum.DataField
            Dim clnDataField As New DataField(ClonedObject, DispObj.Name)
            CType(DispObj, DataField).CloneDataField(clnDataField)
            .DisplayObjects.Add(clnDataField)
          Case DisplayObjectTypeEnum.SpecialField
            Dim clnSpecialField As New SpecialField(ClonedObject, DispObj.Name)
            CType(DispObj, SpecialField).CloneSpecialField(clnSpecialField)
            .DisplayObjects.Add(clnSpecialField)
          Case DisplayObjectTypeEnum.LocalField
            Dim clnLocalField As New LocalField(ClonedObject, DispObj.Name)
            CType(DispObj, LocalField).CloneField(clnLocalField)
            .DisplayObjects.Add(clnLocalField)
          Case DisplayObjectTypeEnum.FormulaField
            Dim clnFormulaField As New FormulaField(ClonedObject, DispObj.Name)
            CType(DispObj, FormulaField).CloneField(clnFormulaField)
            .DisplayObjects.Add(clnFormulaField)
          Case DisplayObjectTypeEnum.TextField
            Dim clnTextField As New TextField(ClonedObject, DispObj.Name)
            CType(DispObj, TextField).CloneTextField(clnTextField)
            .DisplayObjects.Add(clnTextField)
          Case DisplayObjectTypeEnum.SummaryField
            Dim SummaryField As SummaryField = DispObj
            Dim clnSummaryField As New SummaryField(ClonedObject, SummaryField.FieldSummaryType, SummaryField.DetailFieldName, SummaryField.Name, SummaryField.BandName)
            CType(DispObj, SummaryField).CloneSummaryField(clnSummaryField)
            .DisplayObjects.Add(clnSummaryField)
          Case DisplayObjectTypeEnum.Shape
            ' Only rectangle, line and chart shapes are copied; other shape types are left out of
            ' the clone.
            Select Case CType(DispObj, BasicShape).ShapeType
              Case ShapeTypeEnum.Rectangle
                Dim Rectangle As RectangleShape = CType(DispObj, RectangleShape)
                Dim clnRectangleShape As New RectangleShape(ClonedObject, Rectangle.Name)
                CType(DispObj, RectangleShape).CloneShape(clnRectangleShape)
                .DisplayObjects.Add(clnRectangleShape)
              Case ShapeTypeEnum.Line
                Dim Line As LineShape = CType(DispObj, LineShape)
                Dim clnLineShape As New LineShape(ClonedObject, Line.Name)
                CType(DispObj, LineShape).CloneShape(clnLineShape)
                .DisplayObjects.Add(clnLineShape)
              Case ShapeTypeEnum.Chart
                Dim chart As ChartShape = CType(DispObj, ChartShape)
                Dim clnchartshape As New ChartShape(ClonedObject, chart.Name)
                CType(DispObj, ChartShape).CloneShape(clnchartshape)
                .DisplayObjects.Add(clnchartshape)
            End Select
          Case DisplayObjectTypeEnum.SubReport
            ' A sub report clone is built around the source's InsightSubReport, and then
            ' CloneSubReport copies the rest.
            Dim clnSubReport As New SubReport(ClonedObject, CType(DispObj, SubReport).InsightSubReport)
            CType(DispObj, SubReport).CloneSubReport(clnSubReport)
            .DisplayObjects.Add(clnSubReport)
          Case DisplayObjectTypeEnum.Image
            Dim clnImageDisplay As New ImageDisplay(ClonedObject, DispObj.Name)
            CType(DispObj, ImageDisplay).CloneImageDisplay(clnImageDisplay)
            .DisplayObjects.Add(clnImageDisplay)
        End Select
      Next
    End With
  End Sub

  <Browsable(False)> _
  Public ReadOnly Property DisplayObjects() As ObservableCollection(Of DisplayObject)
    Get
      ' Created on first read, so the parameterless constructor and AreaBase.Clone can rely on a
      ' non-null collection.
      If Me.m_DisplayObjects Is Nothing Then
        Me.m_DisplayObjects = New System.Collections.ObjectModel.ObservableCollection(Of DisplayObject)
      End If
      Return Me.m_DisplayObjects
    End Get
  End Property
  Private m_DisplayObjects As System.Collections.ObjectModel.ObservableCollection(Of DisplayObject)
  <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("Set to true if all children of this Area are to be kept together on one page where possible")> _
  Public Property KeepTogether() As Boolean
    Get
      Return Me.m_KeepTogether
    End Get
    Set(value As Boolean)
      Me.m_KeepTogether = value
    End Set
  End Property
  Private m_KeepTogether As Boolean
  <Category("Design")> _
  <Browsable(True)> _
  <[ReadOnly](False)> _
  <Description("Force a New Page")> _
  Public Property NewPage As BooleanFormula
    Get
      Return Me.m_NewPage
    End Get
    Set(value As BooleanFormula)
      Me.m_NewPage = value
    End Set
  End Property
  Private m_NewPage As BooleanFormula

End Class
