' Stands in for the value editors of the commercial WPF control library (Infragistics.Windows.Editors: XamTextEditor,
' XamCheckEditor), which can't be had: a Value that edit mode changes, kept apart until the edit is accepted.

Namespace Infragistics.Windows.Editors

    ''' <summary>Base of the editors: Value, and an edit mode whose changes are accepted or dropped at its end.</summary>
    Public Class ValueEditor
        Inherits Control

        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register(
            "Value", GetType(Object), GetType(ValueEditor), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

        Public Shared ReadOnly IsInEditModeProperty As DependencyProperty = DependencyProperty.Register(
            "IsInEditMode", GetType(Boolean), GetType(ValueEditor), New FrameworkPropertyMetadata(False))

        Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register(
            "IsReadOnly", GetType(Boolean), GetType(ValueEditor), New FrameworkPropertyMetadata(False))

        Private m_OriginalValue As Object

        Public Property Value As Object
            Get
                Return GetValue(ValueProperty)
            End Get
            Set(value As Object)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Public Property IsInEditMode As Boolean
            Get
                Return CBool(GetValue(IsInEditModeProperty))
            End Get
            Private Set(value As Boolean)
                SetValue(IsInEditModeProperty, value)
            End Set
        End Property

        Public Property IsReadOnly As Boolean
            Get
                Return CBool(GetValue(IsReadOnlyProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        ''' <summary>Enters edit mode; False where the editor is read-only.</summary>
        Public Function StartEditMode() As Boolean
            If IsInEditMode Then Return True
            If IsReadOnly Then Return False
            m_OriginalValue = Value
            IsInEditMode = True
            Return True
        End Function

        ''' <summary>Leaves edit mode, keeping the edited Value when acceptChanges, else restoring the one from before.</summary>
        Public Sub EndEditMode(acceptChanges As Boolean, force As Boolean)
            If Not IsInEditMode Then Return
            If Not acceptChanges Then Value = m_OriginalValue
            m_OriginalValue = Nothing
            IsInEditMode = False
        End Sub
    End Class

    Public Class TextEditorBase
        Inherits ValueEditor

        Public Property Text As String
            Get
                Return If(Value Is Nothing, "", Convert.ToString(Value))
            End Get
            Set(value As String)
                Me.Value = value
            End Set
        End Property
    End Class

    Public Class XamTextEditor
        Inherits TextEditorBase
    End Class

    Public Class XamCheckEditor
        Inherits ValueEditor

        Public Property IsChecked As Boolean?
            Get
                Return If(Value Is Nothing, CType(Nothing, Boolean?), CBool(Value))
            End Get
            Set(value As Boolean?)
                Me.Value = If(value.HasValue, CObj(value.Value), Nothing)
            End Set
        End Property
    End Class

End Namespace
