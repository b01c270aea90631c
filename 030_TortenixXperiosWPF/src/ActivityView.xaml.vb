''' <summary>
''' Has no members; everything this view shows and does comes from its XAML markup.
''' </summary>
Public Class ActivityView

End Class
