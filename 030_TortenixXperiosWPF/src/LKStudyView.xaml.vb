Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class LKStudyView
    Inherits LKBaseView
End Class
