' Models a report area as an ordered list of sub areas whose heights add up to the area's height.
' VisibleHeight first evaluates the area's own Visible formula. It then sums only the sub areas
' whose Visible formula passes, so a hidden area counts 0 whatever its children say. The
' single-argument VisibleHeight reads the DataRow property, so that row must be assigned before it
' is called. Clone copies the settings and rebuilds each sub area under the clone, and the
' concrete area types extend it for their own fields.
Imports System.Collections.ObjectModel

Public Class TableColumnPair
  Public TableName As String
  Public ColumnName As String

  Public Sub New(ByVal TableName As String, ByVal ColumnName As String)
    Me.TableName = TableName
    Me.ColumnName = ColumnName
  End Sub
End Class

Public MustInherit Class AreaBase
  Inherits ReportElement

  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(True)> _
  <System.ComponentModel.Description("The type of area")> _
  Public Property AreaType() As String
    Get
      Return m_AreaType
    End Get
    Set(ByVal value As String)
      m_AreaType = value
    End Set
  End Property
  Private m_AreaType As String

  ''' <summary>
  ''' Sums the sub areas' visible heights for the given row. For example, sub areas of 15, 20 and 10
  ''' with the 20 hidden give 25, and an empty list gives 0. The running total is Int16, so a sum
  ''' above 32767 does not fit.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Default Public ReadOnly Property VisibleHeight(ByVal EvaluatorAssembly As Object, ByVal DataRow As System.Data.DataRow) As Int16
    Get
      If Me.Visible(EvaluatorAssembly, DataRow) = True Then
        Dim total As Int16 = 0
        For Each sa In Me.SubAreas
          total += sa.VisibleHeight(EvaluatorAssembly, DataRow)
        Next
        Return total
      Else
        Return 0
      End If
    End Get
  End Property

  ''' <summary>
  ''' Works like the overload above but evaluates against the stored DataRow. If no row has been
  ''' assigned, Nothing is what reaches the formulas.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Default Public ReadOnly Property VisibleHeight(ByVal EvaluatorAssembly As Object) As Int16
    Get
      If Me.Visible(EvaluatorAssembly, Me.DataRow) = True Then
        Dim total As Int16 = 0
        For Each sa In Me.SubAreas
          total += sa.VisibleHeight(EvaluatorAssembly, Me.DataRow)
        Next
        Return total
      Else
        Return 0
      End If
    End Get
  End Property

  ''' <summary>
  ''' Design height: the plain sum of every sub area's Height, with no Visible formula evaluated.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property Height() As Int16
    Get
      Dim total As Int16 = 0
      For Each sa In Me.SubAreas
        total += sa.Height
      Next
      Return total
    End Get
  End Property
  <System.ComponentModel.Category("Behavior")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("Set to true if area height can grow to fit content")> _
  Public Property HeightCanGrow() As Boolean
    Get
      Return Me.m_HeightCanGrow
    End Get
    Set(ByVal Value As Boolean)
      Me.m_HeightCanGrow = Value
    End Set
  End Property
  Private m_HeightCanGrow As Boolean

  ''' <summary>
  ''' Sets only the Visible formula. AreaType stays Nothing, KeepTogether and HeightCanGrow stay
  ''' False, and the sub area list is created on first read of SubAreas.
  ''' </summary>
  Public Sub New()
    Me.Visible = New Tortenix.ViewModels.BooleanFormula(Me, "Visible", True)
  End Sub
  Public Sub New(ByVal Parent As SegmentBase, ByVal AreaType As String)
    Me.Visible = New Tortenix.ViewModels.BooleanFormula(Me, "Visible", True)
    Me.Parent = Parent
    Me.m_AreaType = AreaType
    Me.m_HeightCanGrow = False
    Me.m_KeepTogether = True
    m_SubAreas = New System.Collections.ObjectModel.ObservableCollection(Of SubArea)
  End Sub

  ''' <summary>
  ''' The target must be an AreaBase or the casts throw. Each sub area is rebuilt as a new SubArea
  ''' parented to the clone before SA.Clone runs, because SubArea's Height setter calls its parent.
  ''' The copies are appended after any sub areas the clone already holds.
  ''' </summary>
  Public Overrides Sub Clone(ByVal ClonedObject As Object)
    MyBase.Clone(ClonedObject)
    With CType(ClonedObject, AreaBase)
      .AreaType = Me.m_AreaType
      .HeightCanGrow = Me.HeightCanGrow
      .KeepTogether = Me.KeepTogether
      .Visible = Me.Visible
      For Each SA In Me.SubAreas
        Dim clnSubArea As New SubArea(CType(ClonedObject, AreaBase))
        SA.Clone(clnSubArea)
        CType(ClonedObject, AreaBase).SubAreas.Add(clnSubArea)
      Next
    End With
  End Sub

  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property SubAreas() As ObservableCollection(Of SubArea)
    Get
      If Me.m_SubAreas Is Nothing Then
        Me.m_SubAreas = New System.Collections.ObjectModel.ObservableCollection(Of SubArea)
      End If
      Return Me.m_SubAreas
    End Get
  End Property
  Private m_SubAreas As ObservableCollection(Of SubArea)

  Public Sub Clear()
    ' Swaps in a fresh collection instead of emptying the old one, so code still holding or
    ' observing the previous collection sees no change.
    m_SubAreas = New ObservableCollection(Of SubArea)
  End Sub

  <System.ComponentModel.Browsable(False)> _
  Public Property DataRow As System.Data.DataRow
    Get
      Return Me.m_Datarow
    End Get
    Set(ByVal Value As System.Data.DataRow)
      Me.m_Datarow = Value
    End Set
  End Property
  Private m_Datarow As System.Data.DataRow

  <System.ComponentModel.Category("Design")> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.ReadOnly(False)> _
   <System.ComponentModel.Description("Set to true if all children of this Area are to be kept together on one page where possible")> _
   Public Property KeepTogether() As Boolean
    Get
      Return Me.m_KeepTogether
    End Get
    Set(ByVal Value As Boolean)
      Me.m_KeepTogether = Value
    End Set
  End Property
  Private m_KeepTogether As Boolean

End Class
