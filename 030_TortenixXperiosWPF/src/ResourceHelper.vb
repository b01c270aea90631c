' Looks up icons, brushes and other resources for the WPF client. Icon names resolve to strings
' through two sources: an IIconProvider resolved from the Bootstrapper and the built-in CoreIcons
' set. GetIcon asks the provider first, while GetPathGeometry asks CoreIcons first and parses the
' string into a Geometry. Resource lookups search the application's resource dictionaries, which
' StyleManager replaces on each theme change.
Imports System.Windows
Imports System.Windows.Media
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Public Class ResourceHelper

    'dynamic resources
    Private Shared ReadOnly ContentFontFamily As New Lazy(Of FontFamily)(Function() GetResource("Tortenix_ContentFontFamily"))
    ''' <summary>
    ''' Resolved once on first Value access and then cached, so a later theme switch does not change
    ''' it.
    ''' </summary>
    Private Shared ReadOnly MaterialDesignFontFamily As New Lazy(Of FontFamily)(Function() GetResource("MaterialDesignIcons"))
    Private Shared ReadOnly CoreIcons As New Lazy(Of CoreIcons)(Function() New CoreIcons)

    Public Shared Function GetIconFromCommandKey(CommandKey As String) As String
        ' Returns Nothing in design mode before any menu lookup.
        If Bootstrapper.IsDesignMode Then Return Nothing
        Dim mi = MenuManager.GetMenuItem(CommandKey)
        If mi IsNot Nothing Then
            Return GetIcon(mi.ItemIconName)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetPathGeometry(IconName As String) As Geometry
        'first ask core icons if it's in there
        Dim IconCode = New CoreIcons().GetIcon(IconName)

        'if not, ask (possibly) overloaded icon provider (usually set by the platform specific level of the UI Client)
        If IconCode Is Nothing Then
            Dim Renderer = Bootstrapper.Resolve(GetType(IIconProvider))

            If Renderer IsNot Nothing Then IconCode = Renderer.GetIcon(IconName)
        End If

        If IconCode IsNot Nothing Then
            'yes! got the icon back
            '... now convert the string to a icon
            Dim Converter As New GeometryConverter
            ' Invariant culture makes decimal points in path data parse the same under any user
            ' locale.
            Return Converter.ConvertFromInvariantString(IconCode)
        End If

        Return Nothing
    End Function


    Public Shared Function GetIcon(IconName As String) As Object
        Dim IconObj As String = Nothing

        Dim Renderer = Bootstrapper.Resolve(GetType(IIconProvider))

        If Renderer IsNot Nothing Then IconObj = Renderer.GetIcon(IconName)

        If IconObj Is Nothing Then IconObj = CoreIcons.Value.GetIcon(IconName)

        Return IconObj
    End Function

    Public Shared Function GetResource(ResourceKey As String)
        Return Application.Current.FindResource(ResourceKey)
    End Function

    Public Shared Function GetStdColourBrush(StandardColour As StandardColoursEnum)
        ' Key is "Brush_" plus the enum member's name; FindResource throws if the current theme
        ' lacks that key.
        Return Application.Current.FindResource("Brush_" & StandardColour.ToString)
    End Function

End Class
