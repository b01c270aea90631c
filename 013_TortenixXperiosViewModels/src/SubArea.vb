' Represents one horizontal band inside a report area, holding the display objects drawn in it.
' Its height feeds the parent area's totals. Setting Height tells the parent to refresh, and
' VisibleHeight gives 0 when the band's Visible formula fails for an evaluator and row. Clone
' copies the band settings, then rebuilds each display object by switching on its
' DisplayObjectType, and for shapes on its ShapeType. Each rebuilt object is constructed under the
' cloned band and filled by that type's own clone method.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Public Class SubArea
    Inherits ReportElement

    Private m_DisplayObjects As ObservableCollection(Of DisplayObject)
    ''' <summary>
    ''' Stored as Integer but only assigned from a Short or the constructor's 15, so the CType back
    ''' to Short in the getters stays in range.
    ''' </summary>
    Private m_Height As Integer
    Private m_HeightCanGrow As Boolean
    Private m_KeepTogether As Boolean
    ''' <summary>
    ''' Created with a False default by both constructors; Clone hands it over by assignment.
    ''' </summary>
    Private m_NewPage As BooleanFormula

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The height of the Sub Area")>
    Public Property Height() As Short
        Get
            Return CType((m_Height), Short)
        End Get
        Set(ByVal Value As Short)
            ' Unlike the DisplayObject setters, there is no change check here. Assigning the same
            ' value still raises PropertyChanged, calls RefeshHeight and marks the band modified.
            ' Parent must be set first, and the parameterless constructor leaves it unset.
            m_Height = Value
            RaisePropertyChanged("Height")
            Parent.RefeshHeight()
            SetModified()
        End Set
    End Property

    ''' <summary>
    ''' Gives the stored height when the band's Visible formula passes for this evaluator and row,
    ''' otherwise 0; AreaBase.VisibleHeight sums these values.
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property VisibleHeight(EvaluatorAssembly As Object, DataItem As DataRow) As Short
        Get

            If Me.Visible(EvaluatorAssembly, DataItem) Then
                Return CType((m_Height), Short)
            Else
                Return 0
            End If

        End Get
    End Property

    <Category("Behavior")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Set to true if area height can grow to fit content")>
    Public Property HeightCanGrow() As Boolean
        Get
            Return m_HeightCanGrow
        End Get
        Set(ByVal Value As Boolean)
            m_HeightCanGrow = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property DisplayObjects() As ObservableCollection(Of DisplayObject)
        Get
            If m_DisplayObjects Is Nothing Then
                m_DisplayObjects = New ObservableCollection(Of DisplayObject)
            End If
            Return m_DisplayObjects
        End Get
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Set to true if all children of this Area are to be kept together on one page where possible")>
    Public Property KeepTogether() As Boolean
        Get
            Return m_KeepTogether
        End Get
        Set(ByVal Value As Boolean)
            m_KeepTogether = Value
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Force a New Page")>
    Public Property NewPage() As BooleanFormula
        Get
            Return m_NewPage
        End Get
        Set(ByVal Value As BooleanFormula)
            m_NewPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Height less 2, computed in Integer arithmetic and converted back to Short: a band of 15
    ''' gives 13, and a band of 1 gives -1.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property DesignHeight() As Short
        Get
            Return CType((Height - 2), Short)
        End Get
    End Property

    ''' <summary>
    ''' Leaves Parent unset, height 0, KeepTogether False and Name unassigned, whereas the parented
    ''' constructor gives height 15, KeepTogether True and Name "*".
    ''' </summary>
    Public Sub New()

        Visible = New BooleanFormula(Me, "Visible", True)
        NewPage = New BooleanFormula(Me, "NewPage", False)
    End Sub

    Public Sub New(ByVal Parent As AreaBase)
        Me.Parent = Parent

        Visible = New BooleanFormula(Me, "Visible", True)
        NewPage = New BooleanFormula(Me, "NewPage", False)

        m_Height = 15
        m_HeightCanGrow = False
        m_KeepTogether = True
        Name = "*"

    End Sub

    ''' <summary>
    ''' Copies onto a SubArea that must already have a Parent, since assigning its Height calls
    ''' Parent.RefeshHeight. Visible and NewPage are handed over by assignment rather than rebuilt
    ''' for the clone.
    ''' </summary>
    Public Overrides Sub Clone(ClonedObject As Object)
        MyBase.Clone(ClonedObject)

        Dim NewSubArea As SubArea = CType(ClonedObject, SubArea)
        NewSubArea.Visible = Visible
        NewSubArea.Height = Height
        NewSubArea.HeightCanGrow = HeightCanGrow
        NewSubArea.KeepTogether = KeepTogether
        NewSubArea.NewPage = NewPage

        ' Each object is rebuilt as its concrete type with the cloned band as parent, filled by
        ' that type's own clone method, then added. An object whose type or shape type matches no
        ' Case here is left out of the clone.
        For Each [DO] As DisplayObject In DisplayObjects

            Select Case [DO].DisplayObjectType

                Case DisplayObjectTypeEnum.DataField

                    Dim NewDF As New DataField(CType(ClonedObject, SubArea), [DO].Name)
                    CType([DO], DataField).CloneDataField(NewDF)
                    NewSubArea.DisplayObjects.Add(NewDF)

                Case DisplayObjectTypeEnum.SpecialField

                    Dim NewSF As New SpecialField(CType(ClonedObject, SubArea), [DO].Name)
                    CType([DO], SpecialField).CloneSpecialField(NewSF)
                    NewSubArea.DisplayObjects.Add(NewSF)

                Case DisplayObjectTypeEnum.LocalField

                    Dim NewLF As New LocalField(CType(ClonedObject, SubArea), [DO].Name)
                    CType([DO], LocalField).CloneField(NewLF)
                    NewSubArea.DisplayObjects.Add(NewLF)

                Case DisplayObjectTypeEnum.FormulaField

                    Dim NewFF As New FormulaField(CType(ClonedObject, SubArea), [DO].Name)
                    CType([DO], FormulaField).CloneField(NewFF)
                    NewSubArea.DisplayObjects.Add(NewFF)

                Case DisplayObjectTypeEnum.TextField

                    Dim NewTF As New TextField(CType(ClonedObject, SubArea), [DO].Name)
                    CType([DO], TextField).CloneTextField(NewTF)
                    NewSubArea.DisplayObjects.Add(NewTF)

                Case DisplayObjectTypeEnum.SummaryField

                    ' A SummaryField needs its summary type, detail field name, name and band name
                    ' at construction, so these are read from the source before CloneSummaryField
                    ' fills in the rest.
                    Dim DFO As SummaryField = CType([DO], SummaryField)

                    Dim NewSF As New SummaryField(CType(ClonedObject, SubArea), DFO.FieldSummaryType, DFO.DetailFieldName, DFO.Name, DFO.BandName)
                    CType([DO], SummaryField).CloneSummaryField(NewSF)
                    NewSubArea.DisplayObjects.Add(NewSF)

                Case DisplayObjectTypeEnum.Shape

                    ' Shapes are dispatched a second time on ShapeType, because the rectangle,
                    ' line and chart classes each have their own constructor and CloneShape.
                    Select Case CType([DO], BasicShape).ShapeType

                        Case ShapeTypeEnum.Rectangle

                            Dim DR As RectangleShape = CType([DO], RectangleShape)
                            Dim NewRS As New RectangleShape(ClonedObject, DR.Name)
                            CType([DO], RectangleShape).CloneShape(NewRS)
                            NewSubArea.DisplayObjects.Add(NewRS)


                        Case ShapeTypeEnum.Line

                            Dim DL As LineShape = CType([DO], LineShape)
                            Dim NewLS As New LineShape(ClonedObject, DL.Name)
                            CType([DO], LineShape).CloneShape(NewLS)
                            NewSubArea.DisplayObjects.Add(NewLS)

                        Case ShapeTypeEnum.Chart

                            Dim DC As ChartShape = CType([DO], ChartShape)
                            Dim NewCS As New ChartShape(ClonedObject, DC.Name)
                            CType([DO], ChartShape).CloneShape(NewCS)
                            NewSubArea.DisplayObjects.Add(NewCS)

                    End Select

                Case DisplayObjectTypeEnum.SubReport

                    ' A sub report is constructed from the source's InsightSubReport rather than
                    ' from a name, then CloneSubReport copies the remaining settings.
                    Dim NewSubReport As New SubReport(ClonedObject, CType([DO], SubReport).InsightSubReport)
                    CType([DO], SubReport).CloneSubReport(NewSubReport)
                    NewSubArea.DisplayObjects.Add(NewSubReport)

                Case DisplayObjectTypeEnum.Image

                    Dim NewImageDisplay As New ImageDisplay(ClonedObject, [DO].Name)
                    CType([DO], ImageDisplay).CloneImageDisplay(NewImageDisplay)
                    NewSubArea.DisplayObjects.Add(NewImageDisplay)

            End Select

        Next

    End Sub
End Class
