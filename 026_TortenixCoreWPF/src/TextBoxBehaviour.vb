Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' This class manages the logic required to ensure that a textbox triggers an ICommand upon text change
''' </summary>
Public Class TextBoxBehaviour

    #Region " Public Dependency Properties "

    ''' <summary>
    ''' Manages the hooking in of a ICommand implementation when mapped to a textsbox
    ''' </summary>
    Public Shared ReadOnly TextChangedCommand As DependencyProperty = _
        EventBehaviourFactory.CreateCommandExecutionEventBehaviour(TextBox.KeyUpEvent, _
            "TextChangedCommand", GetType(TextBoxBehaviour))

    #End Region

    #Region " Public Static Getters and Setters "
    ''' <summary>
    ''' Any object can be stored, but it is executed on key release only if it is an ICommand.
    ''' </summary>
    Public Shared Sub SetTextChangedCommand(ByVal o As DependencyObject, ByVal value As Object)
        o.SetValue(TextChangedCommand, value)
    End Sub

    Public Shared Function GetTextChangedCommand(ByVal o As DependencyObject) As Object
        ' Values that are not ICommand read back as Nothing, even though this getter returns
        ' Object.
        Return TryCast(o.GetValue(TextChangedCommand), ICommand)
    End Function
    #End Region

End Class
