Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class LKTaskResultView
    Inherits LKBaseView
End Class
