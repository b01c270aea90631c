Partial Public Class ucDiaryList
End Class
