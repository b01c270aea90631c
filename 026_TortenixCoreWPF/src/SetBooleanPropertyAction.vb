' Sets a named Boolean property by reflection on TargetObject, or on the element the action is
' attached to when TargetObject is unset. All three settings are dependency properties, so XAML
' can bind them.
Imports System.Reflection
Imports System.Windows
Imports Microsoft.Xaml.Behaviors

Public Class SetBooleanPropertyAction
    Inherits TriggerAction(Of FrameworkElement)

    ''' <summary>
    ''' The name is matched case-sensitively against the target's runtime type, not its declared
    ''' type.
    ''' </summary>
    Public Shared ReadOnly PropertyNameProperty As DependencyProperty = DependencyProperty.Register("PropertyName",
        GetType(String),
        GetType(SetBooleanPropertyAction))
    Public Shared ReadOnly PropertyValueProperty As DependencyProperty = DependencyProperty.Register("PropertyValue",
        GetType(Boolean),
        GetType(SetBooleanPropertyAction))
    Public Shared ReadOnly TargetObjectProperty As DependencyProperty = DependencyProperty.Register("TargetObject",
        GetType(Object),
        GetType(SetBooleanPropertyAction))

    Public Property PropertyName() As String
        Get
            Return CStr(GetValue(PropertyNameProperty))
        End Get
        Set(ByVal value As String)
            SetValue(PropertyNameProperty, value)
        End Set
    End Property
    Public Property PropertyValue() As Boolean
        Get
            Return CBool(GetValue(PropertyValueProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(PropertyValueProperty, value)
        End Set
    End Property
    Public Property TargetObject() As Object
        Get
            Return GetValue(TargetObjectProperty)
        End Get
        Set(ByVal value As Object)
            SetValue(TargetObjectProperty, value)
        End Set
    End Property

    Protected Overrides Sub Invoke(ByVal parameter As Object)
        ' TargetObject wins whenever it is non-null, so binding it to Nothing falls back to
        ' AssociatedObject.
        Dim targetObj As Object = If(TargetObject, AssociatedObject)
        Dim targetObjType As Type = targetObj.GetType()
        ' NonPublic lets private and friend instance properties be set as well; shared properties
        ' are not found.
        Dim pi As PropertyInfo = targetObjType.GetProperty(PropertyName, BindingFlags.Instance Or
                                                           BindingFlags.Public Or
                                                           BindingFlags.NonPublic Or
                                                           BindingFlags.InvokeMethod)
        ' A name that matches no property is skipped silently rather than raising an error.
        If pi IsNot Nothing Then
            pi.SetValue(targetObj, PropertyValue)
        End If
    End Sub
End Class
