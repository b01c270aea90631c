''' <summary>
''' Must match the XAML x:Class, whose root sets base UserControlBaseView.
''' </summary>
Public Class TeacherActivityTypeView
End Class
