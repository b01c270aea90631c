Imports System.Windows.Input

''' <summary>
''' Makes the command objects that the view model asks for through ICommandFactory.
''' </summary>
Public Class GenericCommand
    Implements ICommandFactory

    Public Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements ICommandFactory.CreateCommandInstance
        Return New NativeCommand(action, predicate)
    End Function

    Public Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements ICommandFactory.CreateTextChangedCommandInstance
        Return New NativeTextChangedCommand(action, predicate)
    End Function

End Class

''' <summary>
''' A bound command: CanExecute asks the predicate, Execute runs the action with the command parameter.
''' </summary>
Public Class NativeCommand
    Implements ICommand
    Private ReadOnly CommandAction As Action(Of Object)
    Private ReadOnly CommandPredicate As Func(Of Object, Boolean)

    Sub New(action As Action(Of Object), predicate As Func(Of Object, Boolean))
        Me.CommandAction = action
        Me.CommandPredicate = predicate
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return CommandPredicate.Invoke(parameter)
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        CommandAction.Invoke(parameter)
    End Sub

    ''' <summary>
    ''' Tied to the CommandManager, so bound buttons ask CanExecute again when input changes.
    ''' </summary>
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(value As EventHandler)
            AddHandler CommandManager.RequerySuggested, value
        End AddHandler
        RemoveHandler(value As EventHandler)
            RemoveHandler CommandManager.RequerySuggested, value
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
        End RaiseEvent
    End Event
End Class

''' <summary>
''' Fired from a key event on a bound TextBox; the action receives the bound property path.
''' </summary>
Public Class NativeTextChangedCommand
    Implements ICommand
    Private ReadOnly CommandAction As Action(Of Object)
    Private ReadOnly CommandPredicate As Func(Of Object, Boolean)

    Sub New(action As Action(Of Object), predicate As Func(Of Object, Boolean))
        Me.CommandAction = action
        Me.CommandPredicate = predicate
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return CommandPredicate.Invoke(parameter)
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        Dim e As System.Windows.Data.Binding = System.Windows.Data.BindingOperations.GetBinding(DirectCast(DirectCast(parameter, KeyEventArgs).Source, System.Windows.Controls.TextBox), System.Windows.Controls.TextBox.TextProperty)
        If e IsNot Nothing Then
            CommandAction.Invoke(e.Path.Path)
        End If
    End Sub

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
End Class
