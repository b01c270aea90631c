' Lets XAML attach a collection of DataPipe objects to an element, and each pipe copies its Source
' value into Target whenever Source changes. Binding Source to one property and Target to another
' therefore carries values from the first to the second. Each pipe keeps no state beyond its two
' dependency properties.
Imports System.Windows

''' <summary>
''' Helper class to allow for Data piping
''' </summary>
Public Class DataPiping
    Public Shared ReadOnly DataPipesProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("DataPipes", GetType(DataPipeCollection),
        GetType(DataPiping), New UIPropertyMetadata(Nothing))

    Public Shared Sub SetDataPipes(ByVal o As DependencyObject, _
        ByVal value As DataPipeCollection)
        o.SetValue(DataPipesProperty, value)
    End Sub

    Public Shared Function GetDataPipes(ByVal o As DependencyObject) _
        As DataPipeCollection
        Return o.GetValue(DataPipesProperty)
    End Function

End Class

''' <summary>
''' As a FreezableCollection of Freezables, the collection set on an element gives its pipes that
''' element's inheritance context, so bindings declared on the pipes can resolve.
''' </summary>
Public Class DataPipeCollection
    Inherits FreezableCollection(Of DataPipe)
End Class

Public Class DataPipe
    Inherits Freezable
    ''' <summary>
    ''' The shared constructor registers both properties before any instance exists. Only Source
    ''' gets a change callback.
    ''' </summary>
    Shared Sub New()
        SourceProperty = _
            DependencyProperty.Register("Source", GetType(Object), GetType(DataPipe), _
            New FrameworkPropertyMetadata(Nothing, AddressOf OnSourceChanged))
        TargetProperty = _
            DependencyProperty.Register("Target", GetType(Object), GetType(DataPipe), _
            New FrameworkPropertyMetadata(Nothing))
    End Sub
    Public Shared ReadOnly SourceProperty As DependencyProperty
    Public Shared ReadOnly TargetProperty As DependencyProperty

    Public Property Source() As Object
        Get
            Return Me.GetValue(SourceProperty)
        End Get
        Set(ByVal value As Object)
            Me.SetValue(SourceProperty, value)
        End Set
    End Property

    Private Shared Sub OnSourceChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        CType(d, DataPipe).OnSourceChanged(e)
    End Sub
    Protected Overridable Sub OnSourceChanged(ByVal e As DependencyPropertyChangedEventArgs)
        ' Target is written with SetValue, so a binding on Target that updates its source passes
        ' the value on. A value set on Target directly is overwritten at the next Source change.
        Target = e.NewValue
    End Sub

    Public Property Target() As Object
        Get
            Return Me.GetValue(TargetProperty)
        End Get
        Set(ByVal value As Object)
            Me.SetValue(TargetProperty, value)
        End Set
    End Property
    Protected Overrides Function CreateInstanceCore() As Freezable
        ' Freezable requires this override so it can create new instances when cloning.
        Return New DataPipe
    End Function
End Class
