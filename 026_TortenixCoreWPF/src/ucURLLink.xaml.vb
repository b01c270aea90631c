Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Navigation
Imports System.Diagnostics

''' <summary>
''' Interaction logic for ucURLLink.xaml
''' </summary>
Partial Public Class ucURLLink
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LayoutRootGrid.DataContext = Me
    End Sub

    ''' <summary>
    ''' URLLink dependency property.
    ''' </summary>
    Public Shared ReadOnly URLLinkProperty As DependencyProperty = DependencyProperty.Register("URLLink", GetType(String), GetType(ucURLLink), New FrameworkPropertyMetadata(Nothing, New PropertyChangedCallback(AddressOf OnURLLinkChanged)))

    ''' <summary>
    ''' Gets or sets URLLink
    ''' </summary>
    Public Property URLLink() As String
        Get
            Return CType(Me.GetValue(UCURLLink.URLLinkProperty), String)
        End Get
        Set(value As String)
            Me.SetValue(UCURLLink.URLLinkProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Handles changes to the URLLink dependency property.
    ''' </summary>
    ''' <param name="d">UCURLLink</param>
    ''' <param name="e">Event arguments.</param>
    Private Shared Sub OnURLLinkChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim target As ucURLLink = CType(d, ucURLLink)
        Dim oldURLLink As String = CType(e.OldValue, String)
        Dim newURLLink As String = target.URLLink
        target.OnURLLinkChanged(oldURLLink, newURLLink)
    End Sub
    ''' <summary>
    ''' Provides derived classes an opportunity to handle changes to the URLLink property.
    ''' </summary>
    ''' <param name="oldURLLink">Old value.</param>
    ''' <param name="newURLLink">New value.</param>
    Protected Overridable Sub OnURLLinkChanged(oldURLLink As String, newURLLink As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("URLLink"))
        ' The Hyperlink text is set directly from the string, while its NavigateUri comes from the
        ' binding on URLLink.
        Me.lnkText.Text = newURLLink
    End Sub


    Private Sub btnCopyLink_Click(sender As Object, e As RoutedEventArgs)
        ' Clipboard.SetText throws ArgumentNullException for Nothing, the default of URLLink,
        ' so nothing is copied until a link has been set.
        If Me.URLLink IsNot Nothing Then System.Windows.Clipboard.SetText(Me.URLLink)
    End Sub

    Private Sub URLLink_RequestNavigate(sender As Object, e As RequestNavigateEventArgs)
        ' On .NET 6 UseShellExecute defaults to False, and a URL cannot be started without it;
        ' with it the shell opens the default browser. AbsoluteUri requires an absolute link.
        Process.Start(New ProcessStartInfo(e.Uri.AbsoluteUri) With {.UseShellExecute = True})
        ' Marking the event handled stops the Hyperlink from also navigating a hosting frame.
        e.Handled = True
    End Sub
End Class
