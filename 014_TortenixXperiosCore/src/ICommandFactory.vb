''' <summary>
''' Declares creation of command objects from an execute action and a can-execute predicate,
''' returning them untyped as Object.
''' </summary>
Public Interface ICommandFactory
    Function CreateCommandInstance(ByVal action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object
    Function CreateTextChangedCommandInstance(ByVal action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object
End Interface
