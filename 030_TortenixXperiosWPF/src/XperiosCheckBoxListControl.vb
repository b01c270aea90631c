Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

''' <summary>
''' A list of check boxes, one per item of ItemsSource: each box shows the item (through
''' DisplayMemberPath) and is bound two-way to the item's IsChecked. The boxes can be changed only
''' in EditMode. Value carries the owner's value of the checked items (for example ucContactCategory's
''' bit mask, which its rows recompute when a box changes) two-way between the owner and its binding.
''' </summary>
Public Class XperiosCheckBoxListControl
    Inherits ItemsControl

    Public Shared ReadOnly EditModeProperty As DependencyProperty = DependencyProperty.Register("EditMode", GetType(Boolean), GetType(XperiosCheckBoxListControl), New FrameworkPropertyMetadata(False))

    Public Property EditMode As Boolean
        Get
            Return CType(GetValue(EditModeProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(EditModeProperty, value)
        End Set
    End Property

    Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Integer), GetType(XperiosCheckBoxListControl), New FrameworkPropertyMetadata(0, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

    Public Property Value As Integer
        Get
            Return CType(GetValue(ValueProperty), Integer)
        End Get
        Set(value As Integer)
            SetValue(ValueProperty, value)
        End Set
    End Property

    Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
        Return TypeOf item Is CheckBox
    End Function

    Protected Overrides Function GetContainerForItemOverride() As DependencyObject
        Return New CheckBox
    End Function

    Protected Overrides Sub PrepareContainerForItemOverride(element As DependencyObject, item As Object)
        MyBase.PrepareContainerForItemOverride(element, item)
        Dim Box = CType(element, CheckBox)
        Box.SetBinding(CheckBox.IsCheckedProperty, New Binding("IsChecked") With {.Source = item, .Mode = BindingMode.TwoWay})
        Box.SetBinding(CheckBox.IsEnabledProperty, New Binding("EditMode") With {.Source = Me})
    End Sub

End Class
