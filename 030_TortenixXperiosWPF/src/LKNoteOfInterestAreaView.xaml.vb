' Declares a view class that adds no members and inherits everything it does from LKBaseView.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Public Class LKNoteOfInterestAreaView
    Inherits LKBaseView

End Class
