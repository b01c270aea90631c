' Stands in for CheckBoxLogic, a check box of the commercial WPF control library that the program's XAML names in the
' library's namespace (http://schemas.infragistics.com/xaml/wpf), which can't be had: WPF's own CheckBox, its Text
' shown as the content.

Namespace Infragistics.Windows.Controls

    Public Class CheckBoxLogic
        Inherits CheckBox

        Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register(
            "Text", GetType(String), GetType(CheckBoxLogic), New PropertyMetadata(Nothing, Sub(d, e) CType(d, CheckBoxLogic).Content = e.NewValue))

        Public Property Text As String
            Get
                Return CStr(GetValue(TextProperty))
            End Get
            Set(value As String)
                SetValue(TextProperty, value)
            End Set
        End Property
    End Class

End Namespace
