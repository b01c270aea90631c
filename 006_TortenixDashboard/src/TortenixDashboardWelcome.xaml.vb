' Drives the dashboard welcome panel. The host calls SetBackground to fill the product and
' variation labels, SetTortenixDashboardWelcomeGridSize and Resize to fit the layout, and
' SetTortenixDashboardUserName to show the user. The setters wrapped in Try find their controls by
' name with FindName and report any exception through CoreFunctions.ShowErrorMessage instead of
' rethrowing it. Resize uses the named fields directly. The event handlers open a linked address
' or a calculator window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects
Imports System.Windows.Threading
Imports Zendevio.Models
Imports Tortenix.Dashboard.User
Imports Tortenix.DataObject.userDataObject
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject

Public Partial Class TortenixDashboardWelcome
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets AdvertTimer_Tick attach through its Handles clause.
    ''' </summary>
    Dim WithEvents AdvertTimer As New DispatcherTimer

    Private AnimationNo As Integer = 0

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub


    Friend Sub SetBackground()
        Try
            Dim txtProductName As TextBlock = Me.FindName("txtProductName")
            Dim txtVariationName As TextBlock = Me.FindName("txtVariationName")
            ' The product text comes from the shared product definition and is shown in upper
            ' case.
            Dim ProductName As String = Common.Product.ModuleName
            Dim VariationName As String = "(Azure)"
            If VariationName = "" Then
                Dim index As Integer = ProductName.IndexOf(" ")

                If index >= 0 Then
                    VariationName = Mid(ProductName, index + 2)
                    ProductName = Mid(ProductName, 1, index)
                End If
            End If
            txtProductName.Text = ProductName.ToUpper
            txtVariationName.Text = VariationName

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Error : " & ex.Message, "SetBackgroundImage")
        End Try
    End Sub

    Friend Sub StartAdvert()
    End Sub

    Friend Sub PauseAdvert()
        ' Stopping a DispatcherTimer that is not running has no effect, so this can be called at
        ' any time.
        AdvertTimer.Stop()
    End Sub

    Friend Sub RestartAdvert()
    End Sub

    Friend Sub SetTortenixDashboardWelcomeGridSize(ByVal Width As Integer, ByVal Height As Integer)
        Try
            Dim TortenixDashboardWelcomeGrid As Grid = Me.FindName("TortenixDashboardWelcomeGrid")
            TortenixDashboardWelcomeGrid.Width = Width
            TortenixDashboardWelcomeGrid.Height = Height

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Error : " & ex.Message, "SetTortenixDashboardWelcomeGridSize")
        End Try
    End Sub

    Friend Sub SetTortenixDashboardUserName(ByVal UserName As Object)
        Try
            Dim txtUserName As TextBlock = Me.FindName("txtUserName")
            ' UserName is an Object, so it is converted to a string when assigned to Text.
            txtUserName.Text = UserName

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Error : " & ex.Message, "SetTortenixDashboardWelcomeGridSize")
        End Try
    End Sub

    Friend Sub Resize()
        ' Below 1000 pixels the four branding labels are collapsed, which frees their layout
        ' space; at 1000 or more they are shown again. txtTortenixTM marks the state of all four,
        ' so they are set only when the state changes. For example, at width 800 with the labels
        ' visible, all four collapse. At width 1200 afterwards, all four become visible.
        If Me.ActualWidth < 1000 Then
            'smaller
            If txtTortenixTM.Visibility <> Visibility.Collapsed Then
                txtTortenixTM.Visibility = Visibility.Collapsed
                txtTortenixName.Visibility = Visibility.Collapsed
                txtProductName.Visibility = Visibility.Collapsed
                txtVariationName.Visibility = Visibility.Collapsed
            End If
        Else
            'bigger
            If txtTortenixTM.Visibility = Visibility.Collapsed Then
                txtTortenixTM.Visibility = Visibility.Visible
                txtTortenixName.Visibility = Visibility.Visible
                txtProductName.Visibility = Visibility.Visible
                txtVariationName.Visibility = Visibility.Visible
            End If
        End If
    End Sub

    Private Sub AdvertTimer_Tick(sender As Object, e As EventArgs) Handles AdvertTimer.Tick

    End Sub

    Private Sub URLLink_RequestNavigate(sender As Object, e As Navigation.RequestNavigateEventArgs)
        ' Passes the link's absolute URI to Process.Start. Setting Handled stops the navigate
        ' event from being routed any further.
        Process.Start(New ProcessStartInfo(e.Uri.AbsoluteUri))
        e.Handled = True
    End Sub

    Private Sub btnCalculator_Click(sender As Object, e As RoutedEventArgs)
        ' Each click opens a new window with Show, which does not block, so several calculators
        ' can be open at once.
        Dim nCalculator As New winCalculator
        nCalculator.Show()
    End Sub

End Class
