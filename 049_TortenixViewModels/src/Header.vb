''' <summary>
''' Area created with type "Header" that adds the RepeatOnPageBreak flag, False unless set. Clone
''' runs the AreaBase clone, which copies the settings and sub areas, then copies RepeatOnPageBreak
''' onto the target Header.
''' </summary>
Public Class Header
    Inherits AreaBase

  Public Sub New()
  End Sub
  Public Sub New(ByVal Parent As SegmentBase)
    MyBase.New(Parent, "Header")
  End Sub
  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("Repeat on top on new page")> _
  Public Property RepeatOnPageBreak() As Boolean
    Get
      Return Me.m_RepeatOnPageBreak
    End Get
    Set(ByVal Value As Boolean)
      Me.m_RepeatOnPageBreak = Value
    End Set
  End Property
  Private m_RepeatOnPageBreak As Boolean

  Public Overrides Sub Clone(ByVal ClonedObject As Object)
    MyBase.Clone(ClonedObject)
    With CType(ClonedObject, Header)
      .RepeatOnPageBreak = Me.RepeatOnPageBreak
    End With
  End Sub

End Class
