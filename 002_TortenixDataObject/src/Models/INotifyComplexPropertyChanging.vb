' Declares one event, ComplexPropertyChanging, which carries plain EventHandler arguments.
Namespace Models

    Public Interface INotifyComplexPropertyChanging

        Event ComplexPropertyChanging As EventHandler

    End Interface

End Namespace
