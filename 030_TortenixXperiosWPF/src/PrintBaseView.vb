' Abstract user control serving as the shared base type for print views.
Imports System.Windows.Controls


Public MustInherit Class PrintBaseView
    Inherits UserControl

End Class
