' Wires up a lookup view once loaded. It focuses the search box and picks item, filter and
' extended-search templates from the merged resource dictionaries. These templates are keyed by
' the concrete view's type name. Finally, it flags a collection view model as loaded.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports Tortenix.Core.ViewModels
Imports Infragistics.Windows.Controls

Public Class LKBaseView : Inherits UserControlBaseView

    Public Sub New()
        MyBase.New()
    End Sub
    Public Overridable Sub LKBaseViewView_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        If Bootstrapper.IsDesignMode Then Return

        Dim txtSearchText = FindName("txtSearchText")
        If txtSearchText IsNot Nothing Then
            txtSearchText.Focus()
        End If

        ' Keys are built from the runtime type name, so a subclass named X looks for
        ' XDataTemplate, XFilterDataTemplate and XExtendedDataTemplate.
        Dim LookUpListBoxDataTemplate = GetTemplateResource(sender.GetType.Name & "DataTemplate")
        If LookUpListBoxDataTemplate Is Nothing Then
            ' Without a type-specific template, the list uses the shared default, so it always
            ' gets an item template.
            FindName("lkListBox").ItemTemplate = FindResource("DefaultDataTemplate")
        Else
            FindName("lkListBox").ItemTemplate = LookUpListBoxDataTemplate
        End If

        Dim AdditionalFilterAreaTemplate = GetTemplateResource(sender.GetType.Name & "FilterDataTemplate")
        If AdditionalFilterAreaTemplate IsNot Nothing Then
            FindName("AdditionalFilterArea").ContentTemplate = AdditionalFilterAreaTemplate
        End If

        Dim strLookUpTabelle = GetTemplateResource(sender.GetType.Name & "ExtendedDataTemplate")
        If strLookUpTabelle IsNot Nothing Then
            FindName("ExtendedSearchArea").ContentTemplate = strLookUpTabelle
        End If

        ' The loaded flag is set last, after all templates are in place.
        If DataContext IsNot Nothing AndAlso
            GetType(ILKBaseViewModelCollection).IsAssignableFrom(DataContext.GetType) Then
            DirectCast(DataContext, ILKBaseViewModelCollection).IsLoaded = True
        End If
    End Sub


    ''' <summary>
    ''' Searches only the merged dictionaries, not the control's own keys. It returns the first
    ''' string-keyed match, or Nothing if there is no match or enumeration throws.
    ''' </summary>
    Function GetTemplateResource(ResourceName As String) As Object

        Dim ReturnValue As Object = Nothing
        Try
            For Each resourceDic As ResourceDictionary In Resources.MergedDictionaries
                For Each ResourceKey As Object In resourceDic.Keys
                    If TypeOf ResourceKey Is String AndAlso DirectCast(ResourceKey, String) = ResourceName Then
                        ReturnValue = resourceDic(ResourceKey)
                        Return ReturnValue
                    End If
                Next
            Next
        Catch ex As Exception

        End Try

        Return ReturnValue
    End Function

End Class
