''' <summary>
''' Adds no members, so it inherits all behaviour from UserControlBaseView.
''' </summary>
Public Class DepartmentView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
