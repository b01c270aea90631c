' Contract for a parent that accepts a UIElement as a child and returns an Integer.
Imports System.Windows

Public Interface INotifiableParent
    Function AddChildElement(child As UIElement) As Integer
End Interface
