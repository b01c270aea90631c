' Holds an arbitrary object in the Data dependency property; as a Freezable it can sit in
' resources and hand a bound value to bindings that read Data.
Imports System.Windows

Public Class BindingProxy
    Inherits Freezable

    Protected Overrides Function CreateInstanceCore() As Freezable
        Return New BindingProxy()
    End Function

    Public Shared ReadOnly DataProperty As DependencyProperty = DependencyProperty.Register("Data", GetType(Object), GetType(BindingProxy), New UIPropertyMetadata(Nothing))

    Public Property Data() As Object
        Get
            Return GetValue(DataProperty)
        End Get
        Set(value As Object)
            SetValue(DataProperty, value)
        End Set
    End Property
End Class
