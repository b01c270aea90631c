Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DiaryStudentWhereToViewModel

#Region " Virtual Methods "

#End Region

End Class
