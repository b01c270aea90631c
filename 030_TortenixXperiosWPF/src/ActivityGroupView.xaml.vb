' Declares an empty class; it adds no fields, methods or event handlers.
Imports System.Windows.Controls

Public Class ActivityGroupView
End Class
