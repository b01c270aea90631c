' Displays one URL as link text, with a button that copies it and a link that opens it through the
' system shell. Setting URLLink, from code or a binding, runs the dependency-property callback,
' which raises PropertyChanged and copies the value into lnkText. Only absolute http, https and
' mailto links are followed.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Public Class ucURLLink
    Inherits UserControlBaseView

    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Pointing the layout root's DataContext at the control lets bindings inside it resolve
    ''' against the control's own properties.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LayoutRootGrid.DataContext = Me
    End Sub

    Public Shared ReadOnly URLLinkProperty As DependencyProperty = DependencyProperty.Register(NameOf(URLLink), GetType(String), GetType(ucURLLink), New FrameworkPropertyMetadata(Nothing, AddressOf OnURLLinkChanged))

    Public Property URLLink As String
        Get
            Return GetValue(URLLinkProperty)

        End Get
        Set(value As String)
            SetValue(URLLinkProperty, value)
        End Set

    End Property

    ''' <summary>
    ''' WPF calls this static callback on each URLLink change. The value read back from the control
    ''' is already the new one, so the callback forwards the old and new values to the instance
    ''' overload.
    ''' </summary>
    Private Shared Sub OnURLLinkChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim control = CType(d, ucURLLink)
        Dim oldJSON = CType(e.OldValue, String)
        Dim newJSON = control.URLLink
        control.OnURLLinkChanged(oldJSON, newJSON)
    End Sub

    Protected Overridable Sub OnURLLinkChanged(oldURLLink As String, newURLLink As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(URLLink)))
        lnkText.Text = newURLLink
    End Sub

    Private Sub btnCopyLink_Click(sender As Object, e As RoutedEventArgs)
        If URLLink IsNot Nothing Then
            Clipboard.SetText(URLLink)
        End If
    End Sub

    ''' <summary>
    ''' Only absolute http, https or mailto URIs reach the shell, so a relative or file: link does
    ''' nothing. Handled is set in every case so that WPF does not also navigate.
    ''' </summary>
    Private Sub URLLink_RequestNavigate(sender As Object, e As System.Windows.Navigation.RequestNavigateEventArgs)
        If e.Uri IsNot Nothing AndAlso e.Uri.IsAbsoluteUri AndAlso IsExternalLinkScheme(e.Uri) Then
            Dim psi As New System.Diagnostics.ProcessStartInfo()
            psi.UseShellExecute = True
            psi.FileName = e.Uri.AbsoluteUri
            System.Diagnostics.Process.Start(psi)
        End If
        e.Handled = True
    End Sub

    Private Shared Function IsExternalLinkScheme(target As Uri) As Boolean
        Return target.Scheme = Uri.UriSchemeHttp OrElse
               target.Scheme = Uri.UriSchemeHttps OrElse
               target.Scheme = Uri.UriSchemeMailto
    End Function


End Class
