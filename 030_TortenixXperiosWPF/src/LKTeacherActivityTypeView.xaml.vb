Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class LKTeacherActivityTypeView
    Inherits LKBaseView
End Class
