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
        EventBehaviourFactory.CreateCommandExecutionEventBehaviour(DatePicker.SelectedDateChangedEvent, _
    "DateChangedCommand", GetType(DatePickerBehaviour))
    #End Region

    #Region " Public Static Getters and Setters "
    ''' <summary>
    ''' The command is bound to SelectedDateChangedEvent, so it runs whenever the selected date
    ''' changes, whether chosen with the mouse or the keyboard.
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
