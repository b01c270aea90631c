' Stands in for the shared core of the commercial WPF control library (Infragistics WPF): Infragistics.DateRange and
' the helpers of Infragistics.Windows.Utilities that the program calls.

Namespace Infragistics

    ''' <summary>A span of time from Start to End.</summary>
    Public Structure DateRange
        Public Sub New(start As DateTime, [end] As DateTime)
            Me.Start = start
            Me.End = [end]
        End Sub

        Public Property Start As DateTime
        Public Property [End] As DateTime

        Public Function Contains(value As DateTime) As Boolean
            Return value >= Start AndAlso value <= [End]
        End Function

        Public Overrides Function ToString() As String
            Return $"{Start} - {[End]}"
        End Function
    End Structure

End Namespace

Namespace Infragistics.Windows

    Public NotInheritable Class Utilities

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Walks up from descendant (visual parents, else logical parents) to the first element of ancestorType;
        ''' with allowSubclassesOfType a subclass counts too. Nothing where there is none.
        ''' </summary>
        Public Shared Function GetAncestorFromType(descendant As DependencyObject, ancestorType As Type, allowSubclassesOfType As Boolean) As DependencyObject
            Return GetAncestorFromType(descendant, ancestorType, allowSubclassesOfType, Nothing)
        End Function

        Public Shared Function GetAncestorFromType(descendant As DependencyObject, ancestorType As Type, allowSubclassesOfType As Boolean, stopAtVisual As DependencyObject) As DependencyObject
            If descendant Is Nothing OrElse ancestorType Is Nothing Then Return Nothing
            Dim current = GetParent(descendant)
            While current IsNot Nothing AndAlso current IsNot stopAtVisual
                Dim t = current.GetType()
                If t Is ancestorType OrElse (allowSubclassesOfType AndAlso ancestorType.IsAssignableFrom(t)) Then Return current
                current = GetParent(current)
            End While
            Return Nothing
        End Function

        ''' <summary>The visual parent of an element, else its logical parent.</summary>
        Public Shared Function GetParent(child As DependencyObject) As DependencyObject
            If child Is Nothing Then Return Nothing
            Dim parent As DependencyObject = Nothing
            If TypeOf child Is Visual OrElse TypeOf child Is Media3D.Visual3D Then parent = VisualTreeHelper.GetParent(child)
            If parent Is Nothing Then parent = LogicalTreeHelper.GetParent(child)
            If parent Is Nothing AndAlso TypeOf child Is FrameworkContentElement Then parent = DirectCast(child, FrameworkContentElement).Parent
            Return parent
        End Function
    End Class

End Namespace
