' Base for lookup views. When one loads, it focuses a search box and picks its item, filter and
' extended-search templates from merged resource dictionaries, keyed by the concrete view's type
' name. The derived XAML must supply lkListBox; txtSearchText, AdditionalFilterArea and
' ExtendedSearchArea are optional.
Imports System.Windows

Imports Tortenix.Xperios.ViewModels

Public Class LKBaseView
    Inherits UserControlBaseView

#Region " Event Handlers "

#End Region

    Public Overridable Sub LKBaseViewView_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If Bootstrapper.IsDesignMode Then Return


        Dim txt As Object = FindName("txtSearchText")
        If txt IsNot Nothing Then
            txt.Focus(  )
        End If

        ' Sender is the view itself, so a derived OrderLKView looks up OrderLKViewDataTemplate and
        ' falls back to DefaultDataTemplate when no key matches.
        Dim normal As Object = GetTemplateResource(CType(sender, Object).GetType.Name & "DataTemplate")
        If normal Is Nothing Then
            FindName("lkListBox").ItemTemplate = FindResource("DefaultDataTemplate")
        Else
            FindName("lkListBox").ItemTemplate = normal
        End If

        Dim additional As Object = GetTemplateResource(CType(sender, Object).GetType.Name & "FilterDataTemplate")
        If additional IsNot Nothing Then
            FindName("AdditionalFilterArea").ContentTemplate = additional
        End If

        Dim extended As Object = GetTemplateResource(CType(sender, Object).GetType.Name & "ExtendedDataTemplate")
        If extended IsNot Nothing Then
            FindName("ExtendedSearchArea").ContentTemplate = extended
        End If

        ' The view model is flagged as loaded only after the templates are in place.
        If DataContext IsNot Nothing AndAlso GetType(Tortenix.Core.ViewModels.ILKBaseViewModelCollection).IsAssignableFrom(DataContext.GetType(  )) Then
            CType(DataContext, Tortenix.Core.ViewModels.ILKBaseViewModelCollection).IsLoaded = True
        End If

    End Sub

#Region " Methods "

    ''' <summary>
    ''' Scans the merged dictionaries in order and returns the first value whose key equals the
    ''' name. Any exception during the scan is swallowed, which also gives Nothing.
    ''' </summary>
    Public Function GetTemplateResource(ResourceName As String) As Object

        Dim result As Object = Nothing

        Try
            For Each resdic In Me.Resources.MergedDictionaries
                For Each key In resdic.Keys()
                    If key = ResourceName Then
                        result = resdic(key)
                        Exit Try
                    End If
                Next
            Next
        Catch ex As Exception

        End Try

        Return result

    End Function

#End Region

End Class
