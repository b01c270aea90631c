' Acts as a command factory for two ICommandFactory interfaces at once. It wraps an action and its
' enabling predicate in a NativeCommand or NativeTextChangedCommand. The command is returned as
' Object, so callers need no reference to those types.
Imports Tortenix.Xperios.Core

Public Class GenericCommand
    Implements ICommandFactory, Global.Tortenix.Core.ICommandFactory
    Public Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements ICommandFactory.CreateCommandInstance, Global.Tortenix.Core.ICommandFactory.CreateCommandInstance
        Return New NativeCommand(action, predicate)
    End Function

    Public Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements ICommandFactory.CreateTextChangedCommandInstance, Global.Tortenix.Core.ICommandFactory.CreateTextChangedCommandInstance
        Return New NativeTextChangedCommand(action, predicate)
    End Function
End Class
