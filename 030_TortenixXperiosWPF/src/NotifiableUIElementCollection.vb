' Sends each added element to the logical parent, cast to INotifiableParent, and returns that
' parent's result; the base collection's own Add is never called here.
Imports System.Windows
Imports System.Windows.Controls

Public Class NotifiableUIElementCollection
    Inherits UIElementCollection

    Private parent As INotifiableParent

    Public Sub New(ByVal visualParent As UIElement, ByVal logicalParent As FrameworkElement)
        MyBase.New(visualParent, logicalParent)
        parent = CType(CObj(logicalParent), INotifiableParent)
    End Sub

    Public Overrides Function Add(ByVal element As UIElement) As Integer
        Dim result As Integer
        If parent IsNot Nothing Then
            result = parent.AddChildElement(element)
        Else
            ' With no parent, -1 reports that nothing was added.
            result = -1
        End If

        Return result
    End Function
End Class
