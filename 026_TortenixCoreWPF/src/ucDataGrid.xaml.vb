' Wraps an Infragistics data presenter with a heading and a menu toggle, exposing Heading,
' DataSource and ShowMenu as dependency properties that the inner layout binds to through the
' control itself. Each property's change callback forwards to an instance method that raises
' PropertyChanged with the property name. ButtonCommand is built once from a command factory
' resolved through the Bootstrapper. Executing it with the parameter "ShowMenu" flips ShowMenu,
' whose callback then notifies the bindings. SetRowActive lets callers select a row by its
' position in DataSource and scroll to it.
Imports System.ComponentModel
Imports Infragistics.Windows.DataPresenter
Imports System.Windows
Imports Tortenix.Core.ViewModels

Partial Public Class ucDataGrid
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Setting LayoutRootGrid.DataContext to Me makes inner bindings resolve against this control
    ''' rather than against the parent's data context.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LayoutRootGrid.DataContext = Me
    End Sub

    ''' <summary>
    ''' RowIndex is late bound, and a negative value selects nothing. Any other value indexes
    ''' DataSource through its default indexer, so DataSource must be indexable and the index in
    ''' range. The chosen item is then scrolled into view.
    ''' </summary>
    Public Sub SetRowActive(ByVal RowIndex As Object)
        If RowIndex >= 0 Then
            IGDataGrid.SelectedDataItem = DataSource(RowIndex)
            IGDataGrid.BringDataItemIntoView(IGDataGrid.SelectedDataItem, False)
        End If
    End Sub

    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Public Shared ReadOnly HeadingProperty As DependencyProperty = _
  DependencyProperty.Register("Heading", _
  GetType(String), GetType(ucDataGrid), _
    New FrameworkPropertyMetadata(Nothing, _
      New PropertyChangedCallback(AddressOf OnHeadingChanged)))

    Public Property Heading() As String
        Get
            Return CStr(GetValue(HeadingProperty))
        End Get
        Set(ByVal value As String)
            SetValue(HeadingProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The owner type is ucDataGrid, so d always converts. control.Heading already holds the new
    ''' value when WPF calls this.
    ''' </summary>
    Private Shared Sub OnHeadingChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucDataGrid = d
        Dim OldText As String = e.OldValue
        Dim NewText As String = control.Heading
        control.HeadingChanged(OldText, NewText)
    End Sub

    Private Sub HeadingChanged(ByVal oldText As String, ByVal newText As String)
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Heading"))
    End Sub

    Public Shared ReadOnly DataSourceProperty As DependencyProperty = _
  DependencyProperty.Register("DataSource", _
  GetType(Object), GetType(ucDataGrid), _
    New FrameworkPropertyMetadata(Nothing, _
      New PropertyChangedCallback(AddressOf OnDataSourceChanged)))

    Public Property DataSource() As Object
        Get
            Return CType(GetValue(DataSourceProperty), Object)
        End Get
        Set(ByVal value As Object)
            SetValue(DataSourceProperty, value)
        End Set
    End Property

    Private Shared Sub OnDataSourceChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucDataGrid = d
        Dim OldValue As Object = e.OldValue
        Dim NewValue As Object = control.DataSource
        control.DataSourceChanged(OldValue, NewValue)
    End Sub

    Private Sub DataSourceChanged(ByVal oldValue As Object, ByVal newValue As Object)
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DataSource"))
    End Sub
    Public Shared ReadOnly ShowMenuProperty As DependencyProperty = _
  DependencyProperty.Register("ShowMenu", _
  GetType(Boolean), _
  GetType(ucDataGrid), _
    New FrameworkPropertyMetadata(False, _
        New PropertyChangedCallback(AddressOf OnShowMenuChanged)))

    Public Property ShowMenu() As Boolean
        Get
            Return CBool(GetValue(ShowMenuProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(ShowMenuProperty, value)
        End Set
    End Property

    Private Shared Sub OnShowMenuChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucDataGrid = d
        Dim OldValue As Boolean = e.OldValue
        Dim NewValue As Boolean = control.ShowMenu
        control.ShowMenuChanged(OldValue, NewValue)
    End Sub

    Private Sub ShowMenuChanged(oldValue As Boolean, newValue As Boolean)
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowMenu"))
    End Sub

    Private m_ButtonCommand As Object
    Public ReadOnly Property ButtonCommand As Object
        Get
            ' Created on first read and then cached, so each binding gets the same command
            ' instance and the factory is resolved only once.
            If m_ButtonCommand Is Nothing Then
                Dim factory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_ButtonCommand = factory.CreateCommandInstance(AddressOf ButtonCommandExecute, AddressOf ButtonCommandCanExecute)
            End If
            Return m_ButtonCommand
        End Get
    End Property
    Private Function ButtonCommandCanExecute(ByVal Param As Object) As Boolean
        ' Reports every parameter as executable.
        Return True
    End Function
    Private Sub ButtonCommandExecute(ByVal Param As Object)
        ' CStr turns Nothing into an empty string, so a missing parameter, like any parameter
        ' other than "ShowMenu", does nothing. "ShowMenu" toggles the property, which fires
        ' OnShowMenuChanged and its notification.
        Dim ButtonStr As String = CStr(Param)
        If ButtonStr = "ShowMenu" Then
            ShowMenu = Not ShowMenu
        End If
    End Sub
End Class
