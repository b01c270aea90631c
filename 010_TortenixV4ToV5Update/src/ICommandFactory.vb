''' <summary>
''' Creates commands, typed only as Object, each from an action and a predicate taking an Object
''' argument.
''' </summary>
Public Interface ICommandFactory
	Function CreateCommandInstance(ByVal action As Action(Of Object), ByVal predicate As Func(Of Object, Boolean)) As Object
	Function CreateTextChangedCommandInstance(ByVal action As Action(Of Object), ByVal predicate As Func(Of Object, Boolean)) As Object

End Interface
