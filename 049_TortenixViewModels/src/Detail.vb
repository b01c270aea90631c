''' <summary>
''' Area created with type "Detail" that adds DetailWidth, stored without any range check. Clone
''' runs the AreaBase clone first, then copies DetailWidth. The parameterless constructor leaves the
''' type unset and KeepTogether False.
''' </summary>
Public Class Detail
  Inherits AreaBase

  Public Sub New()
  End Sub
  Public Sub New(ByVal Parent As SegmentBase)
    MyBase.New(Parent, "Detail")
  End Sub
  <System.ComponentModel.Category("Design")> _
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.ReadOnly(False)> _
  <System.ComponentModel.Description("Width of detail area.  If set the detail will be repeated across the page with each repeat set to this width.")> _
  Public Property DetailWidth() As Integer
    Get
      Return Me.m_DetailWidth
    End Get
    Set(ByVal Value As Integer)
      Me.m_DetailWidth = Value
    End Set
  End Property
  Private m_DetailWidth As Integer

  Public Overrides Sub Clone(ByVal ClonedObject As Object)
    MyBase.Clone(ClonedObject)
    With CType(ClonedObject, Detail)
      .DetailWidth = Me.DetailWidth
    End With
  End Sub
End Class
