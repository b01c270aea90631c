Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' This class manages the logic required to ensure that a DatePicker triggers an ICommand upon date change
''' </summary>
Public Class DatePickerBehaviour

    #Region " Public Dependency Properties "
    ''' <summary>
    ''' Manages the hooking in of a ICommand implementation when mapped to a DatePicker
    ''' </summary>
    Public Shared ReadOnly DateChangedCommand As DependencyProperty = _
        EventBehaviourFactory.CreateCommandExecutionEventBehaviour(DatePicker.KeyUpEvent, _
    "DateChangedCommand", GetType(DatePickerBehaviour))
    #End Region

    #Region " Public Static Getters and Setters "
    ''' <summary>
    ''' The command is bound to KeyUpEvent, so it runs on each key release in the picker. A date
    ''' chosen with the mouse raises no key event.
    ''' </summary>
    Public Shared Sub SetDateChangedCommand(ByVal o As DependencyObject, ByVal value As ICommand)
        o.SetValue(DateChangedCommand, value)
    End Sub

    ''' <summary>
    ''' Returns Nothing when no command is attached or the stored value is not an ICommand.
    ''' </summary>
    Public Shared Function GetDateChangedCommand(ByVal o As DependencyObject) As ICommand
        Return TryCast(o.GetValue(DateChangedCommand), ICommand)
    End Function
    #End Region

End Class
