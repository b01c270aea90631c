' Holds one arbitrary object in the Data dependency property. Deriving from Freezable lets an
' instance kept in resources take part in WPF data binding.
Imports System.Windows

Public Class BindingProxy
    Inherits Freezable
    ''' <summary>
    ''' Freezable requires this override, and WPF calls it when cloning, so it must return a new
    ''' BindingProxy.
    ''' </summary>
    Protected Overrides Function CreateInstanceCore() As System.Windows.Freezable
        Return New BindingProxy
    End Function

    Public Shared ReadOnly DataProperty As DependencyProperty =
            DependencyProperty.Register("Data",
                                        GetType(Object),
                                        GetType(BindingProxy),
                                        New UIPropertyMetadata(Nothing))

    Public Property Data() As Object
        Get
            Return Me.GetValue(DataProperty)
        End Get
        Set(ByVal value As Object)
            Me.SetValue(DataProperty, value)
        End Set
    End Property
End Class
