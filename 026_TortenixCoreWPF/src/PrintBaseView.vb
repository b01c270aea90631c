''' <summary>
''' Abstract user control base that adds no members of its own.
''' </summary>
Public MustInherit Class PrintBaseView : Inherits UserControl


End Class
