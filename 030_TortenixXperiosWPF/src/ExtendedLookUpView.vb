Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' One row of a lookup list (the LK views' item template), drawn from the row it is bound to:
''' ItemId takes the row's ID. Unless IsCustom is set, the row shows its DisplayName; with IsCustom
''' the view keeps the Content or ContentTemplate its caller gives it.
''' </summary>
Public Class ExtendedLookUpView
    Inherits ContentControl

    Public Sub New()
        AddHandler DataContextChanged, AddressOf ExtendedLookUpView_DataContextChanged
    End Sub

    Public Shared ReadOnly IsCustomProperty As DependencyProperty = DependencyProperty.Register("IsCustom", GetType(Boolean), GetType(ExtendedLookUpView), New FrameworkPropertyMetadata(False, AddressOf ItemChanged))

    Public Property IsCustom As Boolean
        Get
            Return CType(GetValue(IsCustomProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(IsCustomProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The ID of the lookup row; the row itself is the DataContext.
    ''' </summary>
    Public Shared ReadOnly ItemIdProperty As DependencyProperty = DependencyProperty.Register("ItemId", GetType(Object), GetType(ExtendedLookUpView), New FrameworkPropertyMetadata(Nothing, AddressOf ItemChanged))

    Public Property ItemId As Object
        Get
            Return GetValue(ItemIdProperty)
        End Get
        Set(value As Object)
            SetValue(ItemIdProperty, value)
        End Set
    End Property

    Private Shared Sub ItemChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, ExtendedLookUpView).ShowItem()
    End Sub

    Private Sub ExtendedLookUpView_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        ShowItem()
    End Sub

    ''' <summary>
    ''' A row that is no lookup view model, or whose ID is not ItemId, shows the ID itself.
    ''' </summary>
    Private Sub ShowItem()
        If IsCustom Then Return

        Dim Row = TryCast(DataContext, Tortenix.Core.ViewModels.ILKBaseViewModel)
        If Row IsNot Nothing AndAlso ItemId IsNot Nothing AndAlso Row.ID.Equals(ItemId) Then
            Content = Row.DisplayName
        ElseIf ItemId IsNot Nothing Then
            Content = ItemId.ToString
        Else
            Content = Nothing
        End If
    End Sub

End Class
