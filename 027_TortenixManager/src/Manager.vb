Imports System.Threading
Imports System.Windows.Threading

''' <summary>
''' Entry of Tortenix.Manager.dll: the launcher (mdlTortenix) creates it by name and calls
''' TortenixManagerStart late bound. It shows the splash screen on a thread of its own and runs the
''' dashboard on the caller's thread; the dashboard reports to the splash through its two methods.
''' </summary>
Public Class Manager

    Private Splash As winSplash
    Private SplashShown As New ManualResetEvent(False)

    ''' <summary>
    ''' Params are the launcher's command line split on spaces. Returns when the console closes or
    ''' startup is abandoned.
    ''' </summary>
    Public Sub TortenixManagerStart(Params() As String)
        ' The splash has its own dispatcher, as StatusUpdate marshals to it with Dispatcher.Invoke
        ' while the console's message loop holds this thread.
        Dim SplashThread As New Thread(AddressOf RunSplash)
        SplashThread.SetApartmentState(ApartmentState.STA)
        SplashThread.IsBackground = True
        SplashThread.Start()
        ' StatusUpdate stops the splash's timer, which it creates when it has loaded.
        SplashShown.WaitOne()

        Dim Dashboard As New Tortenix.Dashboard.DashboardMgr
        Dashboard.TortenixDashBoardStart(Params, False, New Action(Of String)(AddressOf Splash.StatusUpdate), New Action(Of String)(AddressOf Splash.SetLoadingText))
    End Sub

    Private Sub RunSplash()
        Splash = New winSplash
        AddHandler Splash.Loaded, Sub() SplashShown.Set()
        AddHandler Splash.Closed, Sub() Splash.Dispatcher.InvokeShutdown()
        Splash.Show()
        Dispatcher.Run()
    End Sub

End Class
