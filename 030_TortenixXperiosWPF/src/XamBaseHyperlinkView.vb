Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents

Namespace Elements

    ''' <summary>
    ''' The items of a list view model collection (ItemsCollection), each shown as a hyperlink with
    ''' the item's DisplayMemberPath; following a link makes the item the collection's current one.
    ''' </summary>
    Public Class XamBaseHyperlinkView
        Inherits ItemsControl

        Public Shared ReadOnly ItemsCollectionProperty As DependencyProperty = DependencyProperty.Register("ItemsCollection", GetType(Object), GetType(XamBaseHyperlinkView), New FrameworkPropertyMetadata(Nothing, AddressOf ItemsCollectionChanged))

        Public Property ItemsCollection As Object
            Get
                Return GetValue(ItemsCollectionProperty)
            End Get
            Set(value As Object)
                SetValue(ItemsCollectionProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' The links follow the collection's filtered list, also when the list is rebuilt.
        ''' </summary>
        Private Shared Sub ItemsCollectionChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim View = CType(d, XamBaseHyperlinkView)
            If e.NewValue Is Nothing Then
                BindingOperations.ClearBinding(View, ItemsSourceProperty)
            Else
                View.SetBinding(ItemsSourceProperty, New Binding("VmFilteredList") With {.Source = e.NewValue})
            End If
        End Sub

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is TextBlock
        End Function

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New TextBlock
        End Function

        Protected Overrides Sub PrepareContainerForItemOverride(element As DependencyObject, item As Object)
            MyBase.PrepareContainerForItemOverride(element, item)
            Dim Text = CType(element, TextBlock)
            Dim Label As New Run
            Label.SetBinding(Run.TextProperty, New Binding(If(String.IsNullOrEmpty(DisplayMemberPath), ".", DisplayMemberPath)) With {.Source = item, .Mode = BindingMode.OneWay})
            Dim Link As New Hyperlink(Label)
            AddHandler Link.Click, Sub() ItemsCollection.CurrentListViewModel = item
            Text.Inlines.Clear()
            Text.Inlines.Add(Link)
        End Sub

    End Class

End Namespace
