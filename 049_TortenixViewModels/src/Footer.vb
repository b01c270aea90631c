''' <summary>
''' Area created with type "Footer" that adds the BottomOfPage flag. Both constructors leave the
''' flag False. Clone runs the AreaBase clone, which copies the settings and sub areas, then copies
''' BottomOfPage.
''' </summary>
Public Class Footer
  Inherits AreaBase

  Public Sub New()
    Me.BottomOfPage = False
  End Sub
  Public Sub New(ByVal Parent As SegmentBase)
    MyBase.New(Parent, "Footer")
  End Sub
  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("Display Area at bottom of Page")> _
  Public Property BottomOfPage() As Boolean
    Get
      Return Me.m_BottomOfPage
    End Get
    Set(ByVal Value As Boolean)
      Me.m_BottomOfPage = Value
    End Set
  End Property
  Private m_BottomOfPage As Boolean

  Public Overrides Sub Clone(ByVal ClonedObject As Object)
    MyBase.Clone(ClonedObject)
    With CType(ClonedObject, Footer)
      .BottomOfPage = Me.BottomOfPage
    End With
  End Sub

End Class
