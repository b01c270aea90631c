' Models the report areas (detail, header and footer) that stack SubArea bands vertically. An
' area's height is the sum of its sub areas' heights. At design time that is every band; for
' output it is only the bands whose Visible formula passes for a given evaluator and data row.
' Clone copies an area's settings and rebuilds each sub area under the clone, and each concrete
' class adds one setting of its own on top of the base Clone. The two-argument constructor takes
' the parent segment and an area type string; the parameterless one leaves both unset.
Imports System.ComponentModel
Imports System.Collections.ObjectModel


Public MustInherit Class AreaBase
    Inherits ReportElement


    Private m_SubAreas As ObservableCollection(Of SubArea)
    Private m_AreaType As String
    Private m_HeightCanGrow As Boolean
    ''' <summary>
    ''' Row that the one-argument VisibleHeight evaluates against; this class only sets it through
    ''' the DataRow property.
    ''' </summary>
    Private m_DataRow As DataRow
    Private m_KeepTogether As Boolean

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Description("The type of area")>
    Public Property AreaType() As String
        Get
            Return (m_AreaType)
        End Get
        Set(ByVal Value As String)
            m_AreaType = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns 0 as soon as the area's own Visible formula fails, without looking at sub areas.
    ''' Otherwise it sums each sub area's VisibleHeight for the same row. For bands of 15, 20 and 10
    ''' where only the 20 band is hidden, the result is 25. Declared Default, so an area can be
    ''' indexed as Area(evaluator, row).
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property VisibleHeight(EvaluatorAssembly As Object, DataItem As DataRow) As Short
        Get

            If Me.Visible(EvaluatorAssembly, DataItem) Then
                Dim Height As Short
                For Each SA As SubArea In Me.SubAreas
                    Height += SA.VisibleHeight(EvaluatorAssembly, DataItem)
                Next
                Return Height
            Else
                Return 0
            End If
        End Get
    End Property


    ''' <summary>
    ''' Same calculation as the two-argument overload, but against the row held in the DataRow
    ''' property, which is Nothing until something assigns it.
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property VisibleHeight(EvaluatorAssembly As Object) As Short
        Get

            If Me.Visible(EvaluatorAssembly, DataRow) Then
                Dim Height As Short
                For Each SA As SubArea In Me.SubAreas
                    Height += SA.VisibleHeight(EvaluatorAssembly, DataRow)
                Next
                Return Height
            Else
                Return 0
            End If
        End Get
    End Property


    ''' <summary>
    ''' Design height: sums every sub area's Height with no visibility check, so hidden bands still
    ''' count; an area with no sub areas gives 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Height() As Short
        Get
            Dim H As Short
            For Each SA As SubArea In SubAreas
                H += SA.Height
            Next

            Return H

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

    ''' <summary>
    ''' Created on first read, because the parameterless constructor leaves the field Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property SubAreas() As ObservableCollection(Of SubArea)
        Get
            If m_SubAreas Is Nothing Then
                m_SubAreas = New ObservableCollection(Of SubArea)
            End If
            Return m_SubAreas
        End Get
    End Property


    <Browsable(False)>
    Public Property DataRow() As DataRow
        Get
            Return m_DataRow
        End Get
        Set(ByVal Value As DataRow)
            m_DataRow = Value
        End Set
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


    ''' <summary>
    ''' Leaves AreaType and Parent unset and KeepTogether False, whereas the two-argument
    ''' constructor sets KeepTogether True.
    ''' </summary>
    Public Sub New()
        Visible = New BooleanFormula(Me, "Visible", True)
    End Sub

    Public Sub New(ByVal Parent As SegmentBase, ByVal AreaType As String)
        Visible = New BooleanFormula(Me, "Visible", True)
        Me.Parent = Parent
        m_AreaType = AreaType
        m_HeightCanGrow = False
        m_KeepTogether = True
        m_SubAreas = New ObservableCollection(Of SubArea)
    End Sub

    ''' <summary>
    ''' Copies settings onto an already constructed area; ClonedObject must be an AreaBase or the
    ''' cast throws. Visible is handed over by assignment rather than rebuilt for the clone.
    ''' </summary>
    Public Overrides Sub Clone(ClonedObject As Object)
        MyBase.Clone(ClonedObject)

        Dim NewArea As AreaBase = CType(ClonedObject, AreaBase)
        NewArea.AreaType = m_AreaType
        NewArea.HeightCanGrow = HeightCanGrow
        NewArea.KeepTogether = KeepTogether
        NewArea.Visible = Visible

        ' Each new SubArea is constructed with the clone as its parent before SA.Clone runs.
        ' SubArea.Clone sets Height, and the Height setter calls Parent.RefeshHeight.
        For Each SA As SubArea In SubAreas
            Dim NewSA As New SubArea(CType(ClonedObject, AreaBase))
            SA.Clone(NewSA)
            CType(ClonedObject, AreaBase).SubAreas.Add(NewSA)
        Next

    End Sub

    ''' <summary>
    ''' Replaces the collection instead of emptying it, so code still holding the previous
    ''' collection keeps its items and receives no change notification.
    ''' </summary>
    Public Sub Clear()
        m_SubAreas = New ObservableCollection(Of SubArea)
    End Sub

End Class

''' <summary>
''' Area type "Detail", adding DetailWidth, which is 0 unless set and is carried over by Clone.
''' </summary>
Public Class Detail
    Inherits AreaBase

    Private m_DetailWidth As Integer

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Width of detail area.  If set the detail will be repeated across the page with each repeat set to this width.")>
    Public Property DetailWidth() As Integer
        Get
            Return m_DetailWidth
        End Get
        Set(ByVal Value As Integer)
            m_DetailWidth = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Parent As SegmentBase)
        MyBase.New(Parent, "Detail")
    End Sub

    Public Overrides Sub Clone(ClonedObject As Object)
        MyBase.Clone(ClonedObject)
        CType(ClonedObject, Detail).DetailWidth = DetailWidth
    End Sub

End Class

Public Class Footer
    Inherits AreaBase

    Private m_BottomOfPage As Boolean


    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Display Area at bottom of Page")>
    Public Property BottomOfPage() As Boolean
        Get
            Return m_BottomOfPage
        End Get
        Set(ByVal Value As Boolean)
            m_BottomOfPage = Value
        End Set
    End Property


    ''' <summary>
    ''' Sets BottomOfPage False explicitly, the same value the one-argument constructor leaves by
    ''' default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        BottomOfPage = False
    End Sub

    Public Sub New(ByVal Parent As SegmentBase)
        MyBase.New(Parent, "Footer")
    End Sub

    Public Overrides Sub Clone(ClonedObject As Object)
        MyBase.Clone(ClonedObject)

        CType(ClonedObject, Footer).BottomOfPage = BottomOfPage

    End Sub

End Class

''' <summary>
''' Area type "Header", adding RepeatOnPageBreak, which Clone carries over after the base copy.
''' </summary>
Public Class Header
    Inherits AreaBase

    Private m_RepeatOnPageBreak As Boolean

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Repeat on top on new page")>
    Public Property RepeatOnPageBreak() As Boolean
        Get
            Return m_RepeatOnPageBreak
        End Get
        Set(ByVal Value As Boolean)
            m_RepeatOnPageBreak = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal Parent As SegmentBase)
        MyBase.New(Parent, "Header")

    End Sub

    Public Overrides Sub Clone(ClonedObject As Object)
        MyBase.Clone(ClonedObject)

        CType(ClonedObject, Header).RepeatOnPageBreak = RepeatOnPageBreak
    End Sub

End Class
