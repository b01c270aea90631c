' Declares a view class whose empty body leaves all of its behavior to LKBaseView.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Public Class LKProspectusView
    Inherits LKBaseView

End Class
