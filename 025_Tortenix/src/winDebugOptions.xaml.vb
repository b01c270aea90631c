Imports System.Windows

Public Class winDebugOptions

    Sub New()

        Try ' Load the Styles
            ' WPF searches merged dictionaries last-added first, so Tortenix.xaml wins over the
            ' dark file on duplicate keys.
            Me.Resources.MergedDictionaries.Add(New ResourceDictionary() With {.Source = New Uri($"pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix{"Dark"}.xaml", UriKind.Absolute)})
            Me.Resources.MergedDictionaries.Add(New ResourceDictionary() With {.Source = New Uri("pack://application:,,,/Tortenix.Core.WPF;component/Themes/Tortenix.xaml", UriKind.Absolute)})
        Catch ex As Exception
            ' Failure is reported, not rethrown; the window still opens.
            MsgBox("Error loading Styles - " + ex.Message)
        End Try

        ' This call is required by the designer. The styles are merged first, as the markup's StaticResource
        ' keys are looked up while it loads.
        InitializeComponent()

    End Sub

End Class
