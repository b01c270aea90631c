'************************************************************************************************************************
' Purpose:
'           Create Attached DependencyProperty
'************************************************************************************************************************
Imports System.Windows
''' <summary>
''' Holds attached string pairs for a check box's checked and unchecked states, plus three preset
''' switches that overwrite both strings when they are turned on.
''' </summary>
Public Class CheckBoxExtension

    ''' <summary>
    ''' The default is "Yes"; the second argument, Nothing, means there is no change callback.
    ''' </summary>
    Public Shared ReadOnly CheckedValueProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "CheckedValue", GetType(String), GetType(CheckBoxExtension), New PropertyMetadata("Yes", Nothing))

    Public Shared Function GetCheckedValue(o As DependencyObject) As String
        Return DirectCast(o.GetValue(CheckedValueProperty), String)
    End Function

    Public Shared Sub SetCheckedValue(o As DependencyObject, value As String)
        o.SetValue(CheckedValueProperty, value)
    End Sub

    ''' <summary>
    ''' The default is "No", which pairs with CheckedValue's default of "Yes".
    ''' </summary>
    Public Shared ReadOnly UnCheckedValueProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "UnCheckedValue", GetType(String), GetType(CheckBoxExtension), New PropertyMetadata("No", Nothing))

    Public Shared Function GetUnCheckedValue(o As DependencyObject) As String
        Return DirectCast(o.GetValue(UnCheckedValueProperty), String)
    End Function

    Public Shared Sub SetUnCheckedValue(o As DependencyObject, value As String)
        o.SetValue(UnCheckedValueProperty, value)
    End Sub
    'UseYesNoValue
    Public Shared ReadOnly UseYesNoValueProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "UseYesNoValue", GetType(Boolean), GetType(CheckBoxExtension), New PropertyMetadata(True, AddressOf UseYesNoChanged))

    ''' <summary>
    ''' Returns the stored Boolean as text, "True" or "False", through CStr.
    ''' </summary>
    Public Shared Function GetUseYesNoValue(o As DependencyObject) As String
        Return CStr(o.GetValue(UseYesNoValueProperty))
    End Function

    ''' <summary>
    ''' CBool turns the text into the Boolean that the property is registered with. "True" and
    ''' "False" work, and text that CBool cannot parse throws InvalidCastException.
    ''' </summary>
    Public Shared Sub SetUseYesNoValue(o As DependencyObject, value As String)
        o.SetValue(UseYesNoValueProperty, CBool(value))
    End Sub
    ''' <summary>
    ''' Runs only when the value actually changes, and not for the registered default of True, which
    ''' is why CheckedValue and UnCheckedValue carry "Yes" and "No" as their own defaults. Turning
    ''' the switch off keeps whatever strings are already set.
    ''' </summary>
    Private Shared Sub UseYesNoChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        If e.NewValue Then
            SetCheckedValue(d, "Yes")
            SetUnCheckedValue(d, "No")
        Else
            'No action required
        End If
    End Sub
    Public Shared ReadOnly UseTrueFalseValueProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "UseTrueFalseValue", GetType(Boolean), GetType(CheckBoxExtension), New PropertyMetadata(False, AddressOf UseTrueFalseChanged))

    Public Shared Function GetUseTrueFalseValue(o As DependencyObject) As String
        Return CStr(o.GetValue(UseTrueFalseValueProperty))
    End Function

    Public Shared Sub SetUseTrueFalseValue(o As DependencyObject, value As String)
        o.SetValue(UseTrueFalseValueProperty, CBool(value))
    End Sub
    ''' <summary>
    ''' Follows the same pattern as UseYesNoChanged. The switches do not reset each other, so the
    ''' last one turned on decides the pair: setting UseOnOffValue to True after UseTrueFalseValue
    ''' leaves CheckedValue as "On" and UnCheckedValue as "Off".
    ''' </summary>
    Private Shared Sub UseTrueFalseChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        If e.NewValue Then
            SetCheckedValue(d, "True")
            SetUnCheckedValue(d, "False")
        Else
            'No action required
        End If
    End Sub
    Public Shared ReadOnly UseOnOffValueProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "UseOnOffValue", GetType(Boolean), GetType(CheckBoxExtension), New PropertyMetadata(False, AddressOf UseOnOffChanged))

    Public Shared Function GetUseOnOffValue(o As DependencyObject) As String
        Return CStr(o.GetValue(UseOnOffValueProperty))
    End Function

    Public Shared Sub SetUseOnOffValue(o As DependencyObject, value As String)
        o.SetValue(UseOnOffValueProperty, CBool(value))
    End Sub
    ''' <summary>
    ''' Switching on writes "On" and "Off"; switching off leaves the pair as it is.
    ''' </summary>
    Private Shared Sub UseOnOffChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        If e.NewValue Then
            SetCheckedValue(d, "On")
            SetUnCheckedValue(d, "Off")
        Else
            'No action required
        End If
    End Sub


End Class
