' Stands in for the field chooser of the commercial WPF control library (Infragistics.Windows.DataPresenter:
' FieldChooser, FieldChooserFilter, FieldGroup, and the Description of a FieldLayout), which can't be had. The
' chooser lists the fields of its data presenter's first field layout in groups: the first group holds all of them,
' and each filter in FieldFilters adds a group of the fields it lets through; it draws nothing.

Namespace Infragistics.Windows.DataPresenter

    Partial Public Class FieldLayout
        Public Property Description As String
    End Class

    ''' <summary>A named filter of the field chooser; Filter says which fields it lets through.</summary>
    Public Class FieldChooserFilter
        Public Property Description As String
        Public Property ToolTip As Object
        Public Property Filter As Func(Of Field, Boolean)
    End Class

    ''' <summary>The fields of a field layout that a filter lets through (all of them where Filter is Nothing).</summary>
    Public Class FieldGroup
        Public Sub New(fieldLayout As FieldLayout, filter As FieldChooserFilter)
            Me.FieldLayout = fieldLayout
            Me.Filter = filter
        End Sub

        Public ReadOnly Property FieldLayout As FieldLayout
        Public ReadOnly Property Filter As FieldChooserFilter


        Public ReadOnly Property Fields As IEnumerable(Of Field)
            Get
                If Filter Is Nothing OrElse Filter.Filter Is Nothing Then Return FieldLayout.Fields
                Return FieldLayout.Fields.Where(Filter.Filter)
            End Get
        End Property
    End Class

    Public Class FieldChooser
        Inherits Control

        Public Shared ReadOnly DataPresenterProperty As DependencyProperty = DependencyProperty.Register(
            "DataPresenter", GetType(DataPresenterBase), GetType(FieldChooser),
            New PropertyMetadata(Nothing, Sub(d, e) CType(d, FieldChooser).RefreshFieldGroups()))

        Public Shared ReadOnly CurrentFieldGroupProperty As DependencyProperty = DependencyProperty.Register(
            "CurrentFieldGroup", GetType(FieldGroup), GetType(FieldChooser), New PropertyMetadata(Nothing))

        Private ReadOnly m_FieldGroups As New ObservableCollection(Of FieldGroup)

        Public Sub New()
            FieldGroups = New ReadOnlyObservableCollection(Of FieldGroup)(m_FieldGroups)
            AddHandler FieldFilters.CollectionChanged, Sub(s, e) RefreshFieldGroups()
        End Sub

        Public Property DataPresenter As DataPresenterBase
            Get
                Return CType(GetValue(DataPresenterProperty), DataPresenterBase)
            End Get
            Set(value As DataPresenterBase)
                SetValue(DataPresenterProperty, value)
            End Set
        End Property

        Public Property CurrentFieldGroup As FieldGroup
            Get
                Return CType(GetValue(CurrentFieldGroupProperty), FieldGroup)
            End Get
            Set(value As FieldGroup)
                SetValue(CurrentFieldGroupProperty, value)
            End Set
        End Property

        Public ReadOnly Property FieldFilters As New ObservableCollection(Of FieldChooserFilter)
        Public ReadOnly Property FieldGroups As ReadOnlyObservableCollection(Of FieldGroup)

        ''' <summary>One group of all fields of the first field layout, then one per filter; the current group stays where it still stands.</summary>
        Private Sub RefreshFieldGroups()
            Dim current = CurrentFieldGroup
            m_FieldGroups.Clear()
            Dim layout = If(DataPresenter Is Nothing, Nothing, DataPresenter.FieldLayouts.FirstOrDefault())
            If layout Is Nothing Then
                CurrentFieldGroup = Nothing
                Return
            End If
            m_FieldGroups.Add(New FieldGroup(layout, Nothing))
            For Each f In FieldFilters
                m_FieldGroups.Add(New FieldGroup(layout, f))
            Next
            CurrentFieldGroup = If(m_FieldGroups.FirstOrDefault(Function(g) current IsNot Nothing AndAlso g.FieldLayout Is current.FieldLayout AndAlso g.Filter Is current.Filter), m_FieldGroups(0))
        End Sub
    End Class

End Namespace
