' Shows a modal error dialog with a title and a message, built from plain text, an IErrorContext
' or an Exception. Each Display overload first re-runs itself on the window's dispatcher thread if
' called from another thread, then fills the text boxes and calls ShowDialog. The Exception
' overload turns the exception into an ErrorContext, including one level of inner exception, and
' shows the More button. That button hides this window and hands the stored context to
' winShowErrorDetailed at the same screen position. The window is its own DataContext, so the XAML
' can bind to WindowIcon.
Imports System.Windows
Imports System.Windows.Media

Public Class winShowError

    Inherits WindowBase

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataContext = Me

    End Sub

    ''' <summary>
    ''' Returns a vector path geometry string for the XAML to bind to through DataContext.
    ''' </summary>
    Public ReadOnly Property WindowIcon As String
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    ''' <summary>
    ''' Replaces the styled colours with a gray background and white text, then shows the dialog as
    ''' usual.
    ''' </summary>
    Public Sub DisplayWithNoStyle(ByVal Title As String, ByVal Message As String)

        Background = Brushes.Gray
        Foreground = Brushes.White
        Display(Title, Message)

    End Sub

    Public Sub Display(ByVal Title As String, ByVal Message As String)

        ' Off the UI thread, the same overload is queued synchronously through Dispatcher.Invoke
        ' and this call returns. Controls are then only touched on their owning thread. Because
        ' ShowDialog runs inside the invoked call, the calling thread is blocked until the dialog
        ' closes.
        If Not Dispatcher Is Nothing AndAlso Not Dispatcher.CheckAccess Then
            Dispatcher.Invoke(Sub() Display(Title, Message))
            Return
        End If

        ' Plain text has no context to expand, so More is collapsed.
        btnMore.Visibility = Visibility.Collapsed
        Me.txtTitle.Text = Title
        Me.txtMessage.Text = Message
        ShowDialog()

    End Sub

    ''' <summary>
    ''' Leaves btnMore's visibility as it already is, and keeps the context for btnMore_Click.
    ''' </summary>
    Public Sub Display(ByVal Title As String, ByVal ErrorContext As IErrorContext)

        If Not Dispatcher Is Nothing AndAlso Not Dispatcher.CheckAccess Then
            Dispatcher.Invoke(Sub() Display(Title, ErrorContext))
            Return
        End If

        Me.txtTitle.Text = Title
        Me.txtMessage.Text = ErrorContext.Message
        Me.ErrorContext = ErrorContext
        ShowDialog()

    End Sub

    Public Sub Display(ByVal Title As String, ByVal ex As Exception)

        If Not Dispatcher Is Nothing AndAlso Not Dispatcher.CheckAccess Then
            Dispatcher.Invoke(Sub() Display(Title, ex))
            Return
        End If

        btnMore.Visibility = Visibility.Visible
        Me.txtTitle.Text = Title
        Me.txtMessage.Text = ex.Message
        ' Only the message and stack trace are copied; "Unknown" and an empty string fill the
        ' other constructor arguments.
        Me.ErrorContext = New ErrorContext(ex.Message, "Unknown", "") With {.StackTrace = ex.StackTrace}
        ' Only the first inner exception is kept; any deeper InnerException chain is not carried
        ' over.
        If ex.InnerException IsNot Nothing Then
            Me.ErrorContext.InnerErrorContext = New ErrorContext(ex.InnerException.Message, "Inner Exception", "") With {.StackTrace = ex.InnerException.StackTrace}
        End If
        ShowDialog()

    End Sub

    Private ErrorContext As IErrorContext

#Region "Button Click"

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)

        ' Setting DialogResult gives ShowDialog its True return value.
        DialogResult = True
        Close()

    End Sub

    Private Sub btnCopy_Click(sender As Object, e As RoutedEventArgs)

        ' Copies only the message text, not the stack trace or inner context.
        Clipboard.SetText(txtMessage.Text)

    End Sub

    Private Sub btnMore_Click(sender As Object, e As RoutedEventArgs)

        ' Manual startup with the same Left and Top makes the detailed window open exactly over
        ' this one.
        Dim win As New winShowErrorDetailed With {.WindowStartupLocation = WindowStartupLocation.Manual, .Left = Me.Left, .Top = Me.Top}
        ' Hide comes before Display because Display blocks in ShowDialog; Close then runs once the
        ' detailed window is dismissed.
        Hide()
        win.Display(txtTitle.Text, ErrorContext)
        Close()

    End Sub

#End Region

End Class
