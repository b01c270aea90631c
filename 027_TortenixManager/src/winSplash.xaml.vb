Imports System.Threading
Imports System.Windows

Public Class winSplash
    Dim timer As Timers.Timer
    Dim version As String
    Dim LoadingText As String = "Loading"
    Dim percent As Integer = 0

    Private Sub winSplash_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtCopyright.Text = "Copyright (c) Tortenix Ltd " & Now.Year

        ' Environment
        Select Case Environment.OSVersion.Version.Major
            Case 5   ' XP
                txtEnvironment.Text = "Windows XP"
                If Environment.OSVersion.ServicePack <> "" Then txtEnvironment.Text += " " & Environment.OSVersion.ServicePack
            Case 6   ' 7 & Vista
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        txtEnvironment.Text = "Vista"
                    Case 1
                        txtEnvironment.Text = "Windows 7"
                End Select
                If Environment.OSVersion.ServicePack <> "" Then txtEnvironment.Text += " " & Environment.OSVersion.ServicePack
            Case Else
                txtEnvironment.Text = Environment.OSVersion.ToString
        End Select

        ' Create the timer
        timer = New Timers.Timer(1000)
        timer.Enabled = True
        AddHandler timer.Elapsed, AddressOf Timer_Elapsed
        timer.Start()
    End Sub

    ''' <summary>
    ''' Runs off the UI thread, and any exception from the dispatched update is discarded.
    ''' </summary>
    Private Sub Timer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs)
        Try
            Me.Dispatcher.Invoke(New Action(
                Sub()
                    percent += 1
                    ' On tick 101 the count is replaced by an ellipsis and the timer stops,
                    ' leaving percent at 101, which SetLoadingText tests to restart it.
                    If percent > 100 Then
                        txtLoading.Text = LoadingText & "..."
                        timer.Stop()
                        Return
                    End If
                    ' The extra space keeps the width steady: 5 gives "Loading  5%" and 10 gives
                    ' "Loading 10%".
                    If percent < 10 Then
                        txtLoading.Text = LoadingText & "  " & percent & "%"
                    Else
                        txtLoading.Text = LoadingText & " " & percent & "%"
                    End If
                End Sub
            ))
        Catch ex As Exception

        End Try
    End Sub

    Public Sub StatusUpdate(Status As String)
        ' Only the exact string "Close" closes the window, and any other text becomes the shown
        ' version.
        Select Case Status
            Case "Close"
                timer.Stop()
                Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New ThreadStart(AddressOf CloseWindow))
            Case Else
                version = Status
                Me.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Normal, New ThreadStart(AddressOf DisplayVersion))
        End Select
    End Sub

    Public Sub SetLoadingText(Text As String)
        ' A new caption restarts the count from 0, on the UI thread like the timer ticks.
        Me.Dispatcher.Invoke(New Action(
            Sub()
                LoadingText = Text
                If percent > 100 AndAlso timer IsNot Nothing Then timer.Start()
                percent = 0
            End Sub
        ))
    End Sub

    Private Sub DisplayVersion()
        Me.txtVersion.Text = version
    End Sub

    Private Sub CloseWindow()
        Me.Close()
    End Sub
End Class
