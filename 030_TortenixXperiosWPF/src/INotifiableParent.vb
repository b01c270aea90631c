''' <summary>
''' Contract for a parent that accepts a WPF UIElement child and returns an Integer.
''' </summary>
Public Interface INotifiableParent
    Function AddChildElement(child As System.Windows.UIElement) As Integer
End Interface
