'************************************************************************************************************************
' Purpose:
'           Create Attached DependencyProperty
'************************************************************************************************************************
Imports System.Windows
Imports System.Windows.Controls
''' <summary>
''' Keeps an attached Password string in step with a PasswordBox, because PasswordBox.Password is
''' not a dependency property and cannot be bound directly. Attach turns the box-to-property
''' direction on or off, and IsUpdating marks writes that come from the box.
''' </summary>
Public Class TextBoxPasswordExtension
    Public Shared ReadOnly PasswordProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("Password", GetType(String), GetType(TextBoxPasswordExtension), New FrameworkPropertyMetadata(String.Empty, New PropertyChangedCallback(AddressOf OnPasswordPropertyChanged)))

    Public Shared ReadOnly AttachProperty As DependencyProperty = DependencyProperty.RegisterAttached("Attach", GetType(Boolean), GetType(TextBoxPasswordExtension), New PropertyMetadata(False, AddressOf Attach))

    ''' <summary>
    ''' This private flag is registered without metadata, so it reads False until PasswordChanged
    ''' sets it around its own write.
    ''' </summary>
    Private Shared ReadOnly IsUpdatingProperty As DependencyProperty = DependencyProperty.RegisterAttached("IsUpdating", GetType(Boolean), GetType(TextBoxPasswordExtension))

    Public Shared Sub SetAttach(ByVal dp As DependencyObject, ByVal value As Boolean)
        dp.SetValue(AttachProperty, value)
    End Sub

    Public Shared Function GetAttach(ByVal dp As DependencyObject) As Boolean
        Return CBool(dp.GetValue(AttachProperty))
    End Function

    Public Shared Function GetPassword(ByVal dp As DependencyObject) As String
        Return CStr(dp.GetValue(PasswordProperty))
    End Function

    Public Shared Sub SetPassword(ByVal dp As DependencyObject, ByVal value As String)
        dp.SetValue(PasswordProperty, value)
    End Sub

    Private Shared Function GetIsUpdating(ByVal dp As DependencyObject) As Boolean
        Return CBool(dp.GetValue(IsUpdatingProperty))
    End Function

    Private Shared Sub SetIsUpdating(ByVal dp As DependencyObject, ByVal value As Boolean)
        dp.SetValue(IsUpdatingProperty, value)
    End Sub

    ''' <summary>
    ''' The handler is detached while the box is written, so that write does not loop back through
    ''' PasswordChanged. The handler is re-attached only when Attach is True.
    ''' </summary>
    Private Shared Sub OnPasswordPropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim passwordBox = TryCast(sender, PasswordBox)
        RemoveHandler passwordBox.PasswordChanged, AddressOf PasswordChanged
        If Not GetIsUpdating(passwordBox) Then
            passwordBox.Password = CStr(e.NewValue)
        End If

        If GetAttach(passwordBox) Then
            AddHandler passwordBox.PasswordChanged, AddressOf PasswordChanged
        End If
    End Sub

    ''' <summary>
    ''' Adds or removes the PasswordChanged subscription as Attach flips. Checking OldValue before
    ''' removing and NewValue before adding keeps at most one subscription. Targets that are not a
    ''' PasswordBox are ignored.
    ''' </summary>
    Private Shared Sub Attach(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim passwordBox = TryCast(sender, PasswordBox)
        If passwordBox Is Nothing Then
            Return
        End If
        If CType(e.OldValue, Boolean) Then
            RemoveHandler passwordBox.PasswordChanged, AddressOf PasswordChanged
        End If
        If CType(e.NewValue, Boolean) Then
            AddHandler passwordBox.PasswordChanged, AddressOf PasswordChanged
        End If
    End Sub

    Private Shared Sub PasswordChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim passwordBox As PasswordBox = TryCast(sender, PasswordBox)

        ' Like "*[!0-9]*" matches any text that has at least one non-digit, so "12a" empties the
        ' box while "123" and "" are kept. Clearing the box raises PasswordChanged again, which
        ' runs this handler on the empty text.
        If passwordBox.Password Like "*[!0-9]*" And passwordBox.Password <> "" Then
            passwordBox.Password = ""
            e.Handled = True
        End If

        ' IsUpdating is set around SetPassword so that OnPasswordPropertyChanged does not write
        ' the same text back into the box it came from.
        Call SetIsUpdating(passwordBox, True)
        Call SetPassword(passwordBox, passwordBox.Password)
        Call SetIsUpdating(passwordBox, False)

    End Sub

End Class
