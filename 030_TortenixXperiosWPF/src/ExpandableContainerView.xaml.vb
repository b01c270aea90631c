' Declares a user control whose state (an expanded flag, a title, an item list, an item template
' and a selected item) is held in attached dependency properties. Each property has a static
' getter and setter that work on any DependencyObject. The one instance handler inverts the
' expanded flag on the control itself.
Imports System.Windows
Imports System.Windows.Controls

Public Class ExpandableContainerView
    Inherits UserControl

#Region "Boolean DP's"
    ''' <summary>
    ''' Registered as attached, so the Get/Set pair accepts any DependencyObject; no change callback
    ''' is given, so nothing here reacts to new values.
    ''' </summary>
    Public Shared ReadOnly isExpandedProperty As DependencyProperty = DependencyProperty.RegisterAttached("isExpanded", GetType(Boolean), GetType(ExpandableContainerView), New PropertyMetadata(Nothing))

    Public Shared Function GetisExpanded(target As DependencyObject) As Boolean
        Return DirectCast(target.GetValue(isExpandedProperty), Boolean)
    End Function

    Public Shared Sub SetisExpanded(target As DependencyObject, value As Boolean)
        target.SetValue(isExpandedProperty, value)
    End Sub
#End Region

#Region "String DP's"
    Public Shared ReadOnly TitleProperty As DependencyProperty = DependencyProperty.RegisterAttached("Title", GetType(String), GetType(ExpandableContainerView), New PropertyMetadata(Nothing))

    Public Shared Function GetTitle(target As DependencyObject) As String
        Return DirectCast(target.GetValue(TitleProperty), String)
    End Function

    Public Shared Sub SetTitle(target As DependencyObject, value As String)
        target.SetValue(TitleProperty, value)
    End Sub
#End Region

#Region "IList DP's"
    ''' <summary>
    ''' Typed as the non-generic IList, so any array or collection implementing it can be stored;
    ''' the getter casts back with CType.
    ''' </summary>
    Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.RegisterAttached("ItemsSource", GetType(IList), GetType(ExpandableContainerView), New PropertyMetadata(Nothing))

    Public Shared Function GetItemsSource(target As DependencyObject) As IList
        Return CType(target.GetValue(ItemsSourceProperty), IList)
    End Function

    Public Shared Sub SetItemsSource(target As DependencyObject, value As IList)
        target.SetValue(ItemsSourceProperty, value)
    End Sub
#End Region

#Region "DataTemplate DP's"
    Public Shared ReadOnly ListTemplateProperty As DependencyProperty = DependencyProperty.RegisterAttached("ListTemplate", GetType(DataTemplate), GetType(ExpandableContainerView), New PropertyMetadata(Nothing))

    Public Shared Function GetListTemplate(target As DependencyObject) As DataTemplate
        Return target.GetValue(ListTemplateProperty)
    End Function

    Public Shared Sub SetListTemplate(target As DependencyObject, value As DataTemplate)
        target.SetValue(ListTemplateProperty, value)
    End Sub
#End Region

#Region "Object DP's"
    ''' <summary>
    ''' Object-typed so it can hold any item; nothing here checks it belongs to ItemsSource.
    ''' </summary>
    Public Shared ReadOnly SelectedItemProperty As DependencyProperty = DependencyProperty.RegisterAttached("SelectedItem", GetType(Object), GetType(ExpandableContainerView), New PropertyMetadata(Nothing))

    Public Shared Function GetSelectedItem(target As DependencyObject) As Object
        Return target.GetValue(SelectedItemProperty)
    End Function

    Public Shared Sub SetSelectedItem(target As DependencyObject, value As Object)
        target.SetValue(SelectedItemProperty, value)
    End Sub
#End Region
    ''' <summary>
    ''' Reads then writes isExpanded on this instance, so each call inverts it: False becomes True,
    ''' True becomes False.
    ''' </summary>
    Private Sub btnExpand_Click(sender As Object, e As RoutedEventArgs)
        SetisExpanded(Me, Not GetisExpanded(Me))
    End Sub

    ''' <summary>
    ''' InitializeComponent builds the control from its markup, so code using named elements must
    ''' come after it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
