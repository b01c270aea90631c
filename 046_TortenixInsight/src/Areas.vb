''' <summary>
''' Defines the report layout tree: an area (detail, header or footer) holds an ordered list of sub
''' areas, and each sub area holds display objects such as fields, shapes, images, sub reports and
''' form controls. Each level has a Visible formula that is evaluated against an evaluator object
''' and a data row. An area's visible height is the sum of its visible sub area heights, or 0 when
''' the area is hidden. Clone runs down the tree: each level first calls its base Clone, then copies
''' its own settings, then builds new children whose parent is the clone and asks each original
''' child to copy itself into its new counterpart.
''' </summary>
Public MustInherit Class AreaBase
    Inherits ReportElement
    ''' <summary>
    ''' Sub areas in order; their heights add up to the area's Height and VisibleHeight.
    ''' </summary>
    Private m_SubAreas As List(Of SubArea)
    Private m_AreaType As String
    Private m_HeightCanGrow As Boolean
    ''' <summary>
    ''' Row used by the one-argument VisibleHeight, so it must be set before that overload is read.
    ''' </summary>
    Private m_Datarow As Data.DataRow
    Private m_KeepTogether As Boolean
    ''' <summary>
    ''' Formula evaluated per row; a hidden area contributes no height at all, whatever its sub
    ''' areas say.
    ''' </summary>
    Private m_Visible As BooleanFormula
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("Is Object Visible"), System.ComponentModel.Editor(GetType(PropertyEditorBooleanFormula), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Visible() As BooleanFormula
        Get
            Return m_Visible
        End Get
        Set(ByVal value As BooleanFormula)
            m_Visible = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(True), System.ComponentModel.Description("The type of area")>
    Public Property AreaType() As String
        Get
            Return m_AreaType
        End Get
        Set(ByVal value As String)
            m_AreaType = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property VisibleHeight(ByVal EvaluatorAssembly As Object, ByVal DataRow As Data.DataRow) As Short
        Get
            Dim sa As SubArea
            ' A hidden area returns 0 at once, without evaluating any sub area formula.
            If Me.Visible.Value(EvaluatorAssembly, DataRow) Then
                Dim DisplayHeight As Short = 0
                For Each sa In Me.SubAreas
                    ' Example: sub areas of 15 and 20 with the second hidden give 15 + 0 = 15. The
                    ' sum is a Short, so totals must stay within its range.
                    DisplayHeight += sa.VisibleHeight(EvaluatorAssembly, DataRow)
                Next
                Return DisplayHeight
            Else
                Return 0
            End If
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property VisibleHeight(ByVal EvaluatorAssembly As Object) As Short
        Get
            Dim sa As SubArea
            If Me.Visible.Value(EvaluatorAssembly, Me.DataRow) Then
                Dim DisplayHeight As Short = 0
                For Each sa In Me.SubAreas
                    DisplayHeight += sa.VisibleHeight(EvaluatorAssembly, Me.DataRow)
                Next
                Return DisplayHeight
            Else
                Return 0
            End If
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Height() As Short
        Get
            Dim sa As SubArea
            Dim AreaHeight As Short = 0
            For Each sa In Me.SubAreas
                AreaHeight += sa.Height
            Next
            Return AreaHeight
        End Get
    End Property
    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("Set to true if area height can grow to fit content")>
    Public Property HeightCanGrow() As Boolean
        Get
            Return m_HeightCanGrow
        End Get
        Set(ByVal value As Boolean)
            m_HeightCanGrow = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SubAreas() As List(Of SubArea)
        Get
            ' Needed because the parameterless constructor never creates the list.
            If m_SubAreas Is Nothing Then
                m_SubAreas = New List(Of SubArea)
            End If
            Return m_SubAreas
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property DataRow() As Data.DataRow
        Get
            Return m_Datarow
        End Get
        Set(ByVal Value As Data.DataRow)
            m_Datarow = Value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("Set to true if all children of this Area are to be kept together on one page where possible")>
    Public Property KeepTogether() As Boolean
        Get
            Return m_KeepTogether
        End Get
        Set(ByVal value As Boolean)
            m_KeepTogether = value
        End Set
    End Property
    ''' <summary>
    ''' Only Visible is set here; AreaType stays Nothing, and KeepTogether and HeightCanGrow stay
    ''' False, unlike the parented constructor.
    ''' </summary>
    Public Sub New()
        Me.Visible = New BooleanFormula(Me, "Visible", True)
    End Sub
    Public Sub New(ByVal Parent As SegmentBase, ByVal AreaType As String)
        ' A new area is visible by default.
        Me.Visible = New BooleanFormula(Me, "Visible", True)
        Me.Parent = Parent
        m_AreaType = AreaType
        m_HeightCanGrow = False
        ' Areas built with a parent default to keeping their children together.
        m_KeepTogether = True
        m_SubAreas = New List(Of SubArea)
    End Sub
    ''' <summary>
    ''' Copies the area settings into ClonedObject, then rebuilds every sub area under it.
    ''' ClonedObject must be an AreaBase, or the CType below throws.
    ''' </summary>
    Public Overrides Sub Clone(ByVal ClonedObject As Object)
        Dim ClonedArea As AreaBase
        Dim Sa As SubArea
        Dim sa2 As SubArea
        ' Base settings are copied first so that the area-level values below are applied on top of
        ' them.
        MyBase.Clone(ClonedObject)
        ClonedArea = CType(ClonedObject, AreaBase)
        ClonedArea.AreaType = Me.m_AreaType
        ClonedArea.HeightCanGrow = Me.HeightCanGrow
        ClonedArea.KeepTogether = Me.KeepTogether
        ' The Visible formula object is assigned as it is, not rebuilt for the clone.
        ClonedArea.Visible = Me.Visible
        For Each Sa In Me.SubAreas
            ' The new sub area gets the clone as its parent; its constructor defaults, such as a
            ' height of 15, are then overwritten by Sa.Clone.
            sa2 = New SubArea(ClonedObject)
            Sa.Clone(sa2)
            ' Added after any sub areas the target already holds.
            ClonedArea.SubAreas.Add(sa2)
        Next
        ClonedArea = Nothing
    End Sub
    ''' <summary>
    ''' Replaces the list rather than emptying it, so a list obtained earlier from SubAreas keeps
    ''' its old items.
    ''' </summary>
    Public Sub Clear()
        'clear subareas - not the AreaBase - to fix next run issue
        m_SubAreas = New List(Of SubArea)
    End Sub

End Class

''' <summary>
''' Detail area; adds a repeat width on top of the common area settings.
''' </summary>
Public Class Detail
    Inherits AreaBase
    ''' <summary>
    ''' Stays 0 unless set; it is only stored and cloned here.
    ''' </summary>
    Private m_DetailWidth As Integer
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("Width of detail area.  If set the detail will be repeated across the page with each repeat set to this width.")>
    Public Property DetailWidth() As Integer
        Get
            Return m_DetailWidth
        End Get
        Set(ByVal value As Integer)
            m_DetailWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Leaves AreaType unset; SubAreas is still created on first use.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Parent As SegmentBase)
        MyBase.New(Parent, "Detail")
    End Sub
    ''' <summary>
    ''' Base Clone copies the area settings and sub areas first; only DetailWidth is added here. The
    ''' target must be a Detail, or the cast throws.
    ''' </summary>
    Public Overrides Sub Clone(ByVal ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        Dim ClonedDetail As Detail

        ClonedDetail = CType(ClonedObject, Detail)

        ClonedDetail.DetailWidth = Me.DetailWidth
    End Sub
End Class

''' <summary>
''' Footer area; adds a flag for placing the area at the bottom of the page.
''' </summary>
Public Class Footer
    Inherits [AreaBase]
    Private m_BottomOfPage As Boolean
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("Display Area at bottom of Page")>
    Public Property BottomOfPage() As Boolean
        Get
            Return m_BottomOfPage
        End Get
        Set(ByVal value As Boolean)
            m_BottomOfPage = value
        End Set
    End Property
    Public Sub New()
        ' Only the parameterless constructor sets this explicitly; the parented one leaves it at
        ' the Boolean default, which is also False.
        Me.BottomOfPage = False
    End Sub
    Public Sub New(ByVal Parent As SegmentBase)
        MyBase.New(Parent, "Footer")
    End Sub
    ''' <summary>
    ''' Base settings and sub areas are copied first, then BottomOfPage; the target must be a
    ''' Footer.
    ''' </summary>
    Public Overrides Sub Clone(ByVal ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        Dim ClonedFooter As Footer

        ClonedFooter = CType(ClonedObject, Footer)

        ClonedFooter.BottomOfPage = Me.BottomOfPage
    End Sub
End Class

''' <summary>
''' Header area; adds a flag for repeating the area at the top of a new page.
''' </summary>
Public Class Header
    Inherits [AreaBase]
    Private m_RepeatOnPageBreak As Boolean
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("Repeat on top on new page")>
    Public Property RepeatOnPageBreak() As Boolean
        Get
            Return m_RepeatOnPageBreak
        End Get
        Set(ByVal value As Boolean)
            m_RepeatOnPageBreak = value
        End Set
    End Property
    Public Sub New()

    End Sub
    Public Sub New(ByVal Parent As SegmentBase)
        MyBase.New(Parent, "Header")
    End Sub
    ''' <summary>
    ''' Base settings and sub areas are copied first, then RepeatOnPageBreak; the target must be a
    ''' Header.
    ''' </summary>
    Public Overrides Sub Clone(ByVal ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        Dim ClonedHeader As Header

        ClonedHeader = CType(ClonedObject, Header)

        ClonedHeader.RepeatOnPageBreak = Me.RepeatOnPageBreak
    End Sub
End Class

''' <summary>
''' One band of an area, holding display objects and its own height, visibility and page-break
''' formulas.
''' </summary>
Public Class SubArea
    Inherits ReportElement
    ''' <summary>
    ''' Created on first read of DisplayObjects.
    ''' </summary>
    Private m_DisplayObjects As List(Of DisplayObject)
    ''' <summary>
    ''' Stored as an Integer but read and written through the Short Height property, so values set
    ''' through Height stay within Short range.
    ''' </summary>
    Private m_Height As Integer
    Private m_HeightCanGrow As Boolean
    Private m_KeepTogether As Boolean
    Private m_Visible As BooleanFormula
    Private m_NewPage As BooleanFormula
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("Is Object Visible"), ComponentModel.Editor(GetType(PropertyEditorBooleanFormula), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Visible() As BooleanFormula
        Get
            Return m_Visible
        End Get
        Set(ByVal value As BooleanFormula)
            m_Visible = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The height of the Sub Area")>
    Public Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal value As Short)
            m_Height = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property VisibleHeight(ByVal EvaluatorAssembly As Object, ByVal DataRow As Data.DataRow) As Short
        Get
            If Me.Visible.Value(EvaluatorAssembly, DataRow) Then
                Return m_Height
            Else
                Return 0
            End If
        End Get
    End Property
    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("Set to true if area height can grow to fit content")>
    Public Property HeightCanGrow() As Boolean
        Get
            Return m_HeightCanGrow
        End Get
        Set(ByVal value As Boolean)
            m_HeightCanGrow = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DisplayObjects() As List(Of DisplayObject)
        Get
            If m_DisplayObjects Is Nothing Then
                m_DisplayObjects = New List(Of DisplayObject)
            End If
            Return m_DisplayObjects
        End Get
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("Set to true if all children of this Area are to be kept together on one page where possible")>
    Public Property KeepTogether() As Boolean
        Get
            Return m_KeepTogether
        End Get
        Set(ByVal value As Boolean)
            m_KeepTogether = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("Force a New Page"), ComponentModel.Editor(GetType(PropertyEditorBooleanFormula), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property NewPage() As BooleanFormula
        Get
            Return m_NewPage
        End Get
        Set(ByVal value As BooleanFormula)
            m_NewPage = value
        End Set
    End Property
    ''' <summary>
    ''' Height stays 0, KeepTogether False and Name unset here, unlike the parented constructor.
    ''' </summary>
    Public Sub New()
        Me.Visible = New BooleanFormula(Me, "Visible", True)
        Me.NewPage = New BooleanFormula(Me, "NewPage", False)
    End Sub
    Public Sub New(ByVal Parent As AreaBase)
        Me.Parent = Parent
        Me.Visible = New BooleanFormula(Me, "Visible", True)
        Me.NewPage = New BooleanFormula(Me, "NewPage", False)
        ' Default height of a new sub area with a parent.
        m_Height = 15
        m_HeightCanGrow = False
        m_KeepTogether = True
        ' Default name given to every new sub area with a parent.
        Me.Name = "*"
    End Sub
    ''' <summary>
    ''' Copies the sub area settings, then rebuilds each display object under the clone. Each object
    ''' type has its own constructor and its own copy method, so the type is chosen by
    ''' DisplayObjectType.
    ''' </summary>
    Public Overrides Sub Clone(ByVal ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        Dim ClonedSubArea As SubArea
        Dim Df As DisplayObject
        Dim cdf As DataField
        Dim clf As LocalField
        Dim cff As FormulaField
        Dim ctf As TextField
        Dim csf As SummaryField
        Dim csdf As SpecialField
        Dim crs As RectangleShape
        Dim cls As LineShape
        Dim ccs As ChartShape
        Dim csr As SubReport
        Dim cid As ImageDisplay

        ' The target must be a SubArea, or this cast throws.
        ClonedSubArea = CType(ClonedObject, SubArea)

        ' The Visible and NewPage formula objects are assigned as they are, not rebuilt.
        ClonedSubArea.Visible = Me.Visible
        ClonedSubArea.Height = Me.Height
        ClonedSubArea.HeightCanGrow = Me.HeightCanGrow
        ClonedSubArea.KeepTogether = Me.KeepTogether
        ClonedSubArea.NewPage = Me.NewPage

        ' A display object whose type matches none of the cases below, including shapes or form
        ' controls of an unlisted kind, is not added to the clone.
        For Each Df In Me.DisplayObjects
            ' The stored type value picks both the constructor and the copy method, so it must
            ' match the object's actual class, or the CType in that case throws.
            Select Case Df.DisplayObjectType
                Case ReportTypes.DisplayObjectTypeEnum.DataField
                    ' Each new object is constructed with the cloned sub area as parent and the
                    ' original name, then filled in by the type's copy method.
                    cdf = New DataField(ClonedObject, Df.Name)
                    CType(Df, DataField).CloneDataField(cdf)
                    ClonedSubArea.DisplayObjects.Add(cdf)
                Case ReportTypes.DisplayObjectTypeEnum.SpecialField
                    csdf = New SpecialField(ClonedObject, Df.Name)
                    CType(Df, SpecialField).CloneSpecialField(csdf)
                    ClonedSubArea.DisplayObjects.Add(csdf)
                Case ReportTypes.DisplayObjectTypeEnum.LocalField
                    clf = New LocalField(ClonedObject, Df.Name)
                    CType(Df, LocalField).CloneField(clf)
                    ClonedSubArea.DisplayObjects.Add(clf)
                Case ReportTypes.DisplayObjectTypeEnum.FormulaField
                    cff = New FormulaField(ClonedObject, Df.Name)
                    CType(Df, FormulaField).CloneField(cff)
                    ClonedSubArea.DisplayObjects.Add(cff)
                Case ReportTypes.DisplayObjectTypeEnum.TextField
                    ctf = New TextField(ClonedObject, Df.Name)
                    CType(Df, TextField).CloneTextField(ctf)
                    ClonedSubArea.DisplayObjects.Add(ctf)
                Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                    Dim dfs As SummaryField = CType(Df, SummaryField)
                    ' A summary field takes its summary type, detail field name, name and band
                    ' name at construction, so they are read from the original first.
                    csf = New SummaryField(ClonedObject, dfs.FieldSummaryType, dfs.DetailFieldName, dfs.Name, dfs.BandName)
                    CType(Df, SummaryField).CloneSummaryField(csf)
                    ClonedSubArea.DisplayObjects.Add(csf)
                Case ReportTypes.DisplayObjectTypeEnum.Shape
                    ' Shapes are split again by ShapeType, because rectangles, lines and charts
                    ' are separate classes with their own constructors.
                    Dim dfs As BasicShape = CType(Df, BasicShape)
                    Select Case dfs.ShapeType
                        Case ReportTypes.ShapeTypeEnum.Rectangle
                            Dim rectShape As RectangleShape = CType(Df, RectangleShape)
                            crs = New RectangleShape(ClonedObject, rectShape.Name)
                            CType(Df, RectangleShape).CloneShape(crs)
                            ClonedSubArea.DisplayObjects.Add(crs)
                        Case ReportTypes.ShapeTypeEnum.Line
                            Dim lnShape As LineShape = CType(Df, LineShape)
                            cls = New LineShape(ClonedObject, lnShape.Name)
                            CType(Df, LineShape).CloneShape(cls)
                            ClonedSubArea.DisplayObjects.Add(cls)
                        Case ReportTypes.ShapeTypeEnum.Chart
                            Dim chtShape As ChartShape = CType(Df, ChartShape)
                            ccs = New ChartShape(ClonedObject, chtShape.Name)
                            CType(Df, ChartShape).CloneShape(ccs)
                            ClonedSubArea.DisplayObjects.Add(ccs)
                    End Select
                Case ReportTypes.DisplayObjectTypeEnum.SubReport
                    ' A sub report is constructed from the original's InsightSubReport rather than
                    ' from its name.
                    csr = New SubReport(ClonedObject, CType(Df, SubReport).InsightSubReport)
                    CType(Df, SubReport).CloneSubReport(csr)
                    ClonedSubArea.DisplayObjects.Add(csr)
                Case ReportTypes.DisplayObjectTypeEnum.Image
                    cid = New ImageDisplay(ClonedObject, Df.Name)
                    CType(Df, ImageDisplay).CloneImageDisplay(cid)
                    ClonedSubArea.DisplayObjects.Add(cid)
                Case ReportTypes.DisplayObjectTypeEnum.FormControl
                    ' Form controls are split again by FormControlType, one class per control
                    ' kind.
                    Dim dfs As BasicFormControl = CType(Df, BasicFormControl)
                    Select Case dfs.FormControlType
                        Case ReportTypes.FormControlTypeEnum.CheckBox
                            Dim cbFC As CheckBoxFormControl = CType(Df, CheckBoxFormControl)
                            Dim cbClone As New CheckBoxFormControl(ClonedObject, cbFC.Name)
                            cbFC.CloneFormControl(cbClone)
                            ClonedSubArea.DisplayObjects.Add(cbClone)
                        Case ReportTypes.FormControlTypeEnum.DropDown
                            Dim dDFC As DropDownFormControl = CType(Df, DropDownFormControl)
                            Dim dDClone As New DropDownFormControl(ClonedObject, dDFC.Name)
                            dDFC.CloneFormControl(dDClone)
                            ClonedSubArea.DisplayObjects.Add(dDClone)
                        Case ReportTypes.FormControlTypeEnum.Label
                            Dim labFC As LabelFormControl = CType(Df, LabelFormControl)
                            Dim labClone As New LabelFormControl(ClonedObject, labFC.Name)
                            labFC.CloneFormControl(labClone)
                            ClonedSubArea.DisplayObjects.Add(labClone)
                        Case ReportTypes.FormControlTypeEnum.RadioButton
                            Dim rbFC As RadioButtonFormControl = CType(Df, RadioButtonFormControl)
                            Dim rbClone As New RadioButtonFormControl(ClonedObject, rbFC.Name)
                            rbFC.CloneFormControl(rbClone)
                            ClonedSubArea.DisplayObjects.Add(rbClone)
                        Case ReportTypes.FormControlTypeEnum.TextBox
                            Dim txtFC As TextBoxFormControl = CType(Df, TextBoxFormControl)
                            Dim txtClone As New TextBoxFormControl(ClonedObject, txtFC.Name)
                            txtFC.CloneFormControl(txtClone)
                            ClonedSubArea.DisplayObjects.Add(txtClone)

                    End Select
            End Select
        Next

        ClonedSubArea = Nothing
    End Sub
End Class

''' <summary>
''' Base of every item placed in a sub area: size, offsets, colours, alignment, angle, a Visible
''' formula and a formula for setting other properties.
''' </summary>
Public Class DisplayObject
    Inherits ReportElement
    ''' <summary>
    ''' Discriminator read by SubArea.Clone to choose the concrete class to rebuild; it is set once
    ''' by the constructor.
    ''' </summary>
    Private m_DisplayObjectType As ReportTypes.DisplayObjectTypeEnum
    Private m_Width As Short
    Private m_Height As Short
    Private m_Opacity As Double
    Private m_HorizOffset As Short
    Private m_VertOffset As Short
    Private m_Background As Windows.Media.SolidColorBrush
    Private m_Foreground As Windows.Media.SolidColorBrush
    Private m_HorizontalAlignment As Windows.HorizontalAlignment
    Private m_VerticalAlignment As Windows.VerticalAlignment
    Private m_Angle As Short
    Private m_Visible As BooleanFormula
    Private m_PropertySetter As PropertyFormula
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("Is Object Visible"), ComponentModel.Editor(GetType(PropertyEditorBooleanFormula), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Visible() As BooleanFormula
        Get
            Return m_Visible
        End Get
        Set(ByVal value As BooleanFormula)
            m_Visible = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(True), System.ComponentModel.Description("The Field Type")>
    Public Property DisplayObjectType() As ReportTypes.DisplayObjectTypeEnum
        Get
            Return m_DisplayObjectType
        End Get
        Set(ByVal value As ReportTypes.DisplayObjectTypeEnum)
            m_DisplayObjectType = value
        End Set
    End Property
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("The width of the object")>
    Public Property Width() As Short
        Get
            Return m_Width
        End Get
        Set(ByVal value As Short)
            m_Width = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The height of the object")>
    Public Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal value As Short)
            m_Height = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The objects Horizontal offset")>
    Public Property HorizOffset() As Short
        Get
            Return m_HorizOffset
        End Get
        Set(ByVal value As Short)
            m_HorizOffset = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The objects Vertical offset")>
    Public Property VertOffset() As Short
        Get
            Return m_VertOffset
        End Get
        Set(ByVal value As Short)
            m_VertOffset = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The objects Opacity")>
    Public Property Opacity() As Double
        Get
            Return m_Opacity
        End Get
        Set(ByVal value As Double)
            m_Opacity = value
        End Set
    End Property
    <System.ComponentModel.Category("Design"), System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), System.ComponentModel.Description("The objects Display Angle")>
    Public Property Angle() As Short
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Short)
            m_Angle = value
        End Set
    End Property
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("The objects Horizontal Alignment")>
    Public Property HorizontalAlignment() As Windows.HorizontalAlignment
        Get
            Return m_HorizontalAlignment
        End Get
        Set(ByVal value As Windows.HorizontalAlignment)
            m_HorizontalAlignment = value
        End Set
    End Property
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("The objects Vertical Alignment")>
    Public Property VerticalAlignment() As Windows.VerticalAlignment
        Get
            Return m_VerticalAlignment
        End Get
        Set(ByVal value As Windows.VerticalAlignment)
            m_VerticalAlignment = value
        End Set
    End Property
    <ComponentModel.Category("Font"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("The fields foreground colour")>
    Public Property Foreground() As Windows.Media.SolidColorBrush
        Get
            Return m_Foreground
        End Get
        Set(ByVal Value As Windows.Media.SolidColorBrush)
            m_Foreground = Value
        End Set
    End Property
    <ComponentModel.Category("Appearance"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("The fields background colour")>
    Public Property Background() As Windows.Media.SolidColorBrush
        Get
            Return m_Background
        End Get
        Set(ByVal value As Windows.Media.SolidColorBrush)
            m_Background = value
        End Set
    End Property
    ''' <summary>
    ''' String form of the background colour. The getter gives Nothing when no brush is set; the
    ''' setter parses with the WPF ColorConverter.
    ''' </summary>
    Public Property BackgroundColour() As String
        Get
            If m_Background Is Nothing Then
                Return Nothing
            Else
                ' Color.ToString gives a form ColorConverter can parse again, so a value read here
                ' can be set back.
                Return m_Background.Color.ToString
            End If
        End Get
        Set(ByVal Value As String)
            Try
                ' A string the converter rejects raises an exception that is swallowed, leaving
                ' the current background unchanged.
                Me.m_Background = New Windows.Media.SolidColorBrush(CType(System.Windows.Media.ColorConverter.ConvertFromString(Value), System.Windows.Media.Color))
            Catch ex As Exception
                'ignore error
            End Try

        End Set
    End Property
    <ComponentModel.Category("Design"), ComponentModel.Browsable(True), ComponentModel.ReadOnly(False), ComponentModel.Description("Set any property value with formula"), System.ComponentModel.Editor(GetType(PropertyEditorPropertyFormula), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property PropertySetter() As PropertyFormula
        Get
            Return m_PropertySetter
        End Get
        Set(ByVal value As PropertyFormula)
            m_PropertySetter = value
        End Set
    End Property
    ''' <summary>
    ''' Both formulas are created before SetDefaults runs, and SetDefaults does not touch them.
    ''' </summary>
    Public Sub New(ByVal Parent As ReportElement, ByVal DisplayObjectType As ReportTypes.DisplayObjectTypeEnum, ByVal name As String)
        Me.Parent = Parent
        Me.Visible = New BooleanFormula(Me, "Visible", True)
        ' Starts with empty formula text.
        Me.PropertySetter = New PropertyFormula(Me, "PropertySetter", "")
        Me.Name = name
        Me.DisplayObjectType = DisplayObjectType
        ' Runs last, so every new object starts with the same size, offsets, colours and
        ' alignment, whatever its type.
        Me.SetDefaults()
    End Sub
    ''' <summary>
    ''' Copies the shared display settings into an already constructed object; type and name come
    ''' from that object's constructor. The type-specific copy methods called by SubArea.Clone are
    ''' separate.
    ''' </summary>
    Public Overloads Sub CloneDisplayObject(ByRef ClonedObject As DisplayObject)
        MyBase.Clone(ClonedObject)
        With ClonedObject
            .Visible = Me.Visible
            .Width = Me.Width
            .Height = Me.Height
            .VertOffset = Me.VertOffset
            .HorizOffset = Me.HorizOffset
            .Opacity = Me.Opacity
            .VerticalAlignment = Me.VerticalAlignment
            .HorizontalAlignment = Me.HorizontalAlignment
            .Foreground = Me.Foreground
            .Background = Me.Background
            .Angle = Me.Angle
            ' Unlike the other values, the property formula is rebuilt so that it belongs to the
            ' clone, keeping the original's property name, default value and formula text.
            .PropertySetter = New PropertyFormula(ClonedObject, Me.PropertySetter.PropertyName, Me.PropertySetter.DefaultValue, Me.PropertySetter.FormulaText)
        End With
    End Sub
    ''' <summary>
    ''' Defaults: top-left aligned, offset 1 on both axes, fully opaque, transparent background,
    ''' black text, 100 by 10, no rotation.
    ''' </summary>
    Protected Friend Sub SetDefaults()
        'define default values
        VerticalAlignment = Windows.VerticalAlignment.Top
        HorizontalAlignment = Windows.HorizontalAlignment.Left
        VertOffset = 1
        HorizOffset = 1
        ' WPF opacity runs from 0 to 1, so 1 means fully opaque.
        Opacity = 1
        Background = Windows.Media.Brushes.Transparent
        Foreground = Windows.Media.Brushes.Black
        Width = 100
        Height = 10
        Angle = 0
    End Sub
    ''' <summary>
    ''' Returns the runtime type unless a subclass overrides it.
    ''' </summary>
    Public Overridable Function GetCommonClassType() As Type
        Return Me.GetType
    End Function

End Class
