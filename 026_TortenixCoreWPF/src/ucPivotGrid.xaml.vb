' Turns any enumerable assigned to the DataSource dependency property into a FlatDataSource that
' bindings can read. Setting DataSource runs the shared callback, which hands off to the instance
' handler. That handler raises a change notice and replaces FlatDataSource when its items source
' no longer matches, and the FlatDataSource setter then raises its own notice. Because the layout
' root's DataContext is the control itself, XAML bindings reach both properties directly.
Imports System.ComponentModel
Imports System.Collections
Imports System.Windows
Imports Infragistics.Controls.Grids
Imports Infragistics.Olap.Schema
Imports Infragistics.Olap.FlatData
Imports Infragistics.Windows.OlapGrid
Imports Infragistics.Controls.Charts.Olap
Imports Infragistics.Windows.DataVisualization
Imports Infragistics.Controls.Charts
Imports Infragistics.Olap
Imports Infragistics.Olap.Data

Public Class ucPivotGrid
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The layout root exists only after InitializeComponent, so the DataContext assignment has to
    ''' follow it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LayoutRootGrid.DataContext = Me
    End Sub
    Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register(
        "DataSource", GetType(IEnumerable), GetType(ucPivotGrid), _
        New FrameworkPropertyMetadata(Nothing, AddressOf OnDataSourceChanged))

    Public Property DataSource() As IEnumerable
        Get
            Return DirectCast(MyBase.GetValue(DataSourceProperty), IEnumerable)
        End Get
        Set
            MyBase.SetValue(DataSourceProperty, Value)
        End Set

    End Property

    Private Shared Sub OnDataSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim grid = CType(d, ucPivotGrid)
        ' The current DataSource already holds e.NewValue when this callback runs, so reading it
        ' back gives the same value as the event arguments.
        grid.DataSourceChanged(CType(e.OldValue, IEnumerable), grid.DataSource)
    End Sub

    Private Sub DataSourceChanged(oldValue As IEnumerable, newValue As IEnumerable)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DataSource"))
        ' A FlatDataSource is built whenever none exists or its items source differs from the
        ' new DataSource value, so the grid, selector and chart follow the current items source.
        If FlatDataSource Is Nothing OrElse FlatDataSource.ItemsSource IsNot newValue Then
            Dim fds = New FlatDataSource()
            fds.ItemsSource = newValue
            FlatDataSource = fds
        End If

    End Sub

    ''' <summary>
    ''' FlatDataSource is a plain CLR property rather than a dependency property, so bindings learn
    ''' of changes only through the PropertyChanged event raised in its setter.
    ''' </summary>
    Dim m_FlatDataSource As FlatDataSource
    Public Property FlatDataSource As FlatDataSource
        Get
            Return m_FlatDataSource
        End Get
        Set(value As FlatDataSource)
            m_FlatDataSource = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("FlatDataSource"))
        End Set
    End Property

    ''' <summary>
    ''' A nested row type with three string fields and one Decimal amount.
    ''' </summary>
    Public Class DebtorBalance
        Public Property Town As String
        Public Property DebtorStatus As String
        Public Property DebtorStatusDsc As String
        Public Property Balance As Decimal
    End Class


End Class
