Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' A plain panel that stacks its children and keeps one of its pivot headers active at a time: a
''' header that raises HeaderSelected becomes active and the others are set inactive. When loaded,
''' the first header whose PivotHeader is marked IsDefault (else the first header) is made active.
''' </summary>
Public Class PivotPanel
    Inherits StackPanel

    Public Sub New()
        AddHandler Loaded, AddressOf PivotPanel_Loaded
    End Sub

    ''' <summary>
    ''' The header that was made active last, or Nothing while the panel holds no header.
    ''' </summary>
    Public ReadOnly Property ActiveHeader As IPivotHeader

    Protected Overrides Sub OnVisualChildrenChanged(visualAdded As DependencyObject, visualRemoved As DependencyObject)
        MyBase.OnVisualChildrenChanged(visualAdded, visualRemoved)

        Dim addedHeader = TryCast(visualAdded, IPivotHeader)
        If addedHeader IsNot Nothing Then AddHandler addedHeader.HeaderSelected, AddressOf Header_HeaderSelected

        Dim removedHeader = TryCast(visualRemoved, IPivotHeader)
        If removedHeader IsNot Nothing Then
            RemoveHandler removedHeader.HeaderSelected, AddressOf Header_HeaderSelected
            If removedHeader Is _ActiveHeader Then _ActiveHeader = Nothing
        End If
    End Sub

    Private Sub PivotPanel_Loaded(sender As Object, e As RoutedEventArgs)
        If _ActiveHeader IsNot Nothing Then Return

        Dim headers = Children.OfType(Of IPivotHeader)().ToList()
        If headers.Count = 0 Then Return

        Dim defaultHeader = headers.OfType(Of PivotHeaderControl)().FirstOrDefault(Function(h) h.PivotHeader IsNot Nothing AndAlso h.PivotHeader.IsDefault)
        ActivateHeader(If(CType(defaultHeader, IPivotHeader), headers(0)))
    End Sub

    Private Sub Header_HeaderSelected(sender As Object, e As EventArgs)
        ActivateHeader(TryCast(sender, IPivotHeader))
    End Sub

    ''' <summary>
    ''' Makes the given header active and every other header of the panel inactive.
    ''' </summary>
    Public Sub ActivateHeader(header As IPivotHeader)
        If header Is Nothing Then Return

        For Each h In Children.OfType(Of IPivotHeader)()
            h.SetActive(h Is header)
        Next

        _ActiveHeader = header
    End Sub

End Class

''' <summary>
''' One header of a PivotPanel: shows the icon and caption of its PivotHeader, raises HeaderSelected
''' when clicked, and carries IsActive for the panel to set.
''' </summary>
Public Class PivotHeaderControl
    Inherits ContentControl
    Implements IPivotHeader

    Public Event HeaderSelected As EventHandler Implements IPivotHeader.HeaderSelected

    Public Shared ReadOnly PivotHeaderProperty As DependencyProperty =
        DependencyProperty.Register("PivotHeader", GetType(PivotHeader), GetType(PivotHeaderControl),
            New FrameworkPropertyMetadata(Nothing, AddressOf OnPivotHeaderChanged))

    Public Property PivotHeader() As PivotHeader
        Get
            Return CType(GetValue(PivotHeaderProperty), PivotHeader)
        End Get
        Set(ByVal Value As PivotHeader)
            SetValue(PivotHeaderProperty, Value)
        End Set
    End Property

    Public Shared ReadOnly IsActiveProperty As DependencyProperty =
        DependencyProperty.Register("IsActive", GetType(Boolean), GetType(PivotHeaderControl),
            New FrameworkPropertyMetadata(False))

    Public Property IsActive() As Boolean
        Get
            Return CBool(GetValue(IsActiveProperty))
        End Get
        Set(ByVal Value As Boolean)
            SetValue(IsActiveProperty, Value)
        End Set
    End Property

    Private Shared Sub OnPivotHeaderChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim control = CType(d, PivotHeaderControl)
        Dim header = TryCast(e.NewValue, PivotHeader)

        If header Is Nothing Then
            control.Content = Nothing
            Return
        End If

        Dim headerRow As New StackPanel With {.Orientation = Orientation.Horizontal}
        Dim icon = TryCast(header.ContentHeaderIcon, UIElement)
        If icon IsNot Nothing AndAlso VisualTreeHelper.GetParent(icon) Is Nothing Then headerRow.Children.Add(icon)
        headerRow.Children.Add(New TextBlock With {.Text = header.Caption, .Margin = New Thickness(4, 0, 0, 0)})

        control.Content = headerRow
    End Sub

    Public Sub SetActive(isActive As Boolean) Implements IPivotHeader.SetActive
        Me.IsActive = isActive
    End Sub

    Protected Overrides Sub OnMouseLeftButtonUp(e As MouseButtonEventArgs)
        MyBase.OnMouseLeftButtonUp(e)
        RaiseEvent HeaderSelected(Me, EventArgs.Empty)
    End Sub

End Class

''' <summary>
''' What a pivot header offers, declared as a resource and handed to a PivotHeaderControl.
''' </summary>
Public Class PivotHeader

    Public Property Caption As String

    Public Property IsDefault As Boolean

    Public Property HasLink As Boolean

    Public Property HasProperties As Boolean

    Public Property HasDelete As Boolean

    Public Property HasPDF As Boolean

    Public Property HasCustomizableUDF As Boolean

    Public Property AdditionalFunctions As AdditionalFunction

    Public Property ContentHeaderIcon As Object

End Class

''' <summary>
''' An extra action a pivot header offers (Link, Schedule, MailMerge), with its caption and image.
''' A Freezable, so that FunctionImage takes a DynamicResource from the resources around it.
''' </summary>
Public Class AdditionalFunction
    Inherits Freezable

    Protected Overrides Function CreateInstanceCore() As Freezable
        Return New AdditionalFunction
    End Function

    Public Property AdditionalActions As String

    Public Property Caption As String

    Public Shared ReadOnly FunctionImageProperty As DependencyProperty =
        DependencyProperty.Register("FunctionImage", GetType(Object), GetType(AdditionalFunction),
            New FrameworkPropertyMetadata(Nothing))

    Public Property FunctionImage() As Object
        Get
            Return GetValue(FunctionImageProperty)
        End Get
        Set(ByVal Value As Object)
            SetValue(FunctionImageProperty, Value)
        End Set
    End Property

End Class
