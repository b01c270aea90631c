''' <summary>
''' Declares no members, so the XAML markup and UserControlBaseView supply all behaviour.
''' </summary>
Public Class ConsentQuestionView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
