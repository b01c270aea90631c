''' <summary>
''' Adds no code beyond inheriting LKBaseView, whose members supply all behaviour.
''' </summary>
Public Class LKBusinessTypeView
    Inherits LKBaseView

End Class
