' A WPF user control that plays the media named by its MediaUri dependency property. It sets
' RootGrid.DataContext to itself, so its XAML binds straight to the plain properties below, each
' of which raises PropertyChanged. A one-second DispatcherTimer polls the media element to publish
' the length, a position text and the slider value. A thumb drag stops the slider updates until
' Slider_DragCompleted seeks. The visible Play or Pause button is the only record of play state,
' and ButtonCommandExecute reads it to decide the next action.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Threading
Imports System.Windows.Media
Imports System.Windows.Controls.Primitives
Imports Tortenix.Core.ViewModels

Public Class ucMediaPlayer
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Dim MediaPlayer As New MediaPlayer
    ''' <summary>
    ''' Stays zero until timer_Tick first sees a media length, and Slider_DragCompleted uses that to
    ''' refuse early seeks.
    ''' </summary>
    Dim TotalTime As New TimeSpan
    ''' <summary>
    ''' TransformVal holds a rotation in degrees, changed in steps of 90.
    ''' </summary>
    Private m_TransformVal As Double, m_MediaSliderPos As Double, m_PlayPause As String, m_MediaPlayerPosition As String, m_Duration As Double
    Private m_ButtonCommand As Object
    ''' <summary>
    ''' Set by Thumb_DragStarted and cleared by Slider_DragCompleted, so timer_Tick doesn't
    ''' overwrite the slider while the user drags it.
    ''' </summary>
    Private m_IsDragging As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.RootGrid.DataContext = Me
        ' Starts with Pause showing to match AllowPlay's default of True, since button visibility
        ' stands in for play state.
        Me.PauseButton.Visibility = Visibility.Visible
        Me.PlayButton.Visibility = Visibility.Collapsed
        Me.RotateLeft.Visibility = Visibility.Collapsed
        Me.RotateRight.Visibility = Visibility.Collapsed
        Me.TransformVal = 0

        ' The timer starts at construction. The Unloaded and Loaded handlers stop and restart it,
        ' so a control that isn't in the tree doesn't poll.
        Dim timer As New DispatcherTimer
        timer.Interval = TimeSpan.FromSeconds(1)
        AddHandler timer.Tick, AddressOf timer_Tick
        timer.Start()
        AddHandler Me.Unloaded, Sub(s, ev) timer.Stop()
        AddHandler Me.Loaded, Sub(s, ev) timer.Start()
        ' Registered with handledEventsToo set to True, so the handler still runs after an inner
        ' control such as the slider has marked the drag event handled.
        Me.AddHandler(Thumb.DragStartedEvent, New DragStartedEventHandler(AddressOf Thumb_DragStarted), True)


    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        ' NaturalDuration has no TimeSpan until the media has opened, so nothing is published
        ' before then.
        If Me.TortenixMediaPlayer.NaturalDuration.HasTimeSpan Then
            If Me.TortenixMediaPlayer.NaturalDuration.TimeSpan.ToString <> "automatic" Then
                Me.TotalTime = Me.TortenixMediaPlayer.NaturalDuration.TimeSpan
                Duration = Me.TotalTime.TotalSeconds
                ' Minutes with two decimals: a position of 90 s in a 300 s clip shows "Duration:
                ' 1.50 / 5.00", with a culture-dependent decimal separator.
                MediaPlayerPosition = "Duration: " & Me.TortenixMediaPlayer.Position.TotalMinutes.ToString("N2") + " / " + Me.TotalTime.TotalMinutes.ToString("N2")
                ' This is skipped while the thumb is being dragged. The binding is
                ' TwoWay, so a drag only changes MediaSliderPos, and the seek itself happens in
                ' Slider_DragCompleted.
                If Not m_IsDragging Then
                    ' The slider works in seconds, and Duration supplies its maximum.
                    MediaSliderPos = Me.TortenixMediaPlayer.Position.TotalSeconds
                End If
            Else
                MediaPlayerPosition = "Duration: "
            End If

        End If

    End Sub

    Private Sub Slider_DragCompleted(ByVal sender As Object, ByVal e As DragCompletedEventArgs)
        ' No seek happens before a length is known, but the drag flag is still cleared.
        If Me.TotalTime.TotalSeconds > 0 Then
            Me.TortenixMediaPlayer.Position = TimeSpan.FromSeconds(Me.MediaSliderPos)
        End If
        m_IsDragging = False
    End Sub

    Private Sub Thumb_DragStarted(ByVal sender As Object, ByVal e As DragStartedEventArgs)
        m_IsDragging = True
    End Sub

    Public Property TransformVal() As Double
        Get
            Return Me.m_TransformVal
        End Get
        Set(ByVal value As Double)
            Me.m_TransformVal = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TransformVal"))
        End Set
    End Property

    Public Property MediaSliderPos() As Double
        Get
            Return Me.m_MediaSliderPos
        End Get
        Set(ByVal value As Double)
            Me.m_MediaSliderPos = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MediaSliderPos"))
        End Set
    End Property

    Public Property PlayPause() As String
        Get
            Return Me.m_PlayPause
        End Get
        Set(ByVal value As String)
            Me.m_PlayPause = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PlayPause"))
        End Set
    End Property

    Public Property MediaPlayerPosition() As String
        Get
            Return Me.m_MediaPlayerPosition
        End Get
        Set(ByVal value As String)
            Me.m_MediaPlayerPosition = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MediaPlayerPosition"))
        End Set
    End Property

    Public Property Duration() As Double
        Get
            Return Me.m_Duration
        End Get
        Set(ByVal value As Double)
            Me.m_Duration = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Duration"))
        End Set
    End Property

    Public Shared ReadOnly MediaUriProperty As DependencyProperty = DependencyProperty.Register("MediaUri", GetType(Uri), GetType(ucMediaPlayer), New FrameworkPropertyMetadata(Nothing, New PropertyChangedCallback(AddressOf OnMediaUriChanged)))

    Public Property MediaUri() As Uri
        Get
            Return DirectCast(Me.GetValue(MediaUriProperty), Uri)
        End Get
        Set(ByVal value As Uri)
            Me.SetValue(MediaUriProperty, value)
        End Set
    End Property
    Private Shared Sub OnMediaUriChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim target As ucMediaPlayer = CType(d, ucMediaPlayer)
        Dim oldValue As Uri = CType(e.OldValue, Uri)
        ' Reads the new value back through the property, which at this point equals e.NewValue.
        Dim newValue As Uri = target.MediaUri
        target.MediaUriChanged(oldValue, newValue)
    End Sub

    Private Sub MediaUriChanged(ByVal oldValue As Uri, ByVal newValue As Uri)
        ' A Nothing or empty Uri leaves the current source as it is, though PropertyChanged still
        ' fires below.
        If Not newValue Is Nothing AndAlso newValue.ToString <> "" Then
            If oldValue <> newValue Then
                Me.TortenixMediaPlayer.Stop()
                Me.TortenixMediaPlayer.Source = newValue
                ' The rotate buttons appear only for paths ending in ".mp4"; the check is
                ' case-sensitive, so ".MP4" hides them.
                If Me.TortenixMediaPlayer.Source.LocalPath.EndsWith(".mp4") Then
                    Me.RotateRight.Visibility = Visibility.Visible
                    Me.RotateLeft.Visibility = Visibility.Visible
                Else
                    Me.RotateLeft.Visibility = Visibility.Collapsed
                    Me.RotateRight.Visibility = Visibility.Collapsed
                End If
                ' With AllowPlay off, the new source is loaded but not started.
                If Me.AllowPlay Then
                    Me.TortenixMediaPlayer.Play()

                End If
            End If
        End If
        ' Raised on every MediaUri change, including the ignored ones.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MediaUri"))
    End Sub

    Public Shared ReadOnly AllowPlayProperty As DependencyProperty = DependencyProperty.Register("AllowPlay", GetType(Boolean), GetType(ucMediaPlayer), New FrameworkPropertyMetadata(True, New PropertyChangedCallback(AddressOf OnAllowPlayChanged)))

    Public Property AllowPlay() As Boolean
        Get
            Return CBool(Me.GetValue(AllowPlayProperty))
        End Get
        Set(ByVal value As Boolean)
            Me.SetValue(AllowPlayProperty, value)
        End Set
    End Property
    Private Shared Sub OnAllowPlayChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim target As ucMediaPlayer = CType(d, ucMediaPlayer)
        Dim oldValue As Boolean = CType(e.OldValue, Boolean)
        Dim newValue As Boolean = target.AllowPlay
        target.AllowPlayChanged(oldValue, newValue)
    End Sub

    Private Sub AllowPlayChanged(ByVal oldValue As Boolean, ByVal newValue As Boolean)
        If Not Me.TortenixMediaPlayer Is Nothing Then
            ' False stops the element, which rewinds it to the start; True starts playback.
            ' Neither branch changes which button is visible.
            If Not newValue Then
                Me.TortenixMediaPlayer.Stop()
            Else
                Me.TortenixMediaPlayer.Play()
            End If
        End If
    End Sub

    Public ReadOnly Property ButtonCommand() As Object
        Get
            ' Created once on first read, and the same instance is returned afterwards, so
            ' bindings keep a stable command.
            If m_ButtonCommand Is Nothing Then
                Dim factory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_ButtonCommand = factory.CreateCommandInstance(AddressOf ButtonCommandExecute, AddressOf ButtonCommandCanExecute)
            End If
            Return m_ButtonCommand
        End Get
    End Property

    Private Function ButtonCommandCanExecute(ByVal Param As Object) As String
        Return True
    End Function

    Private Sub ButtonCommandExecute(ByVal Param As String)
        ' Only the "PlayPause" parameter is acted on; any other value does nothing.
        Select Case Param
            Case "PlayPause"
                ' IsVisible is also False when the control itself isn't shown, and in that case
                ' neither branch runs.
                If Me.PauseButton.IsVisible Then
                    Me.PlayButton.Visibility = Visibility.Visible
                    Me.PauseButton.Visibility = Visibility.Collapsed
                    ' The buttons swap even when the element can't pause.
                    If Me.TortenixMediaPlayer.CanPause Then
                        Me.TortenixMediaPlayer.Pause()
                    End If
                Else
                    If Me.PlayButton.IsVisible Then
                        Me.PlayButton.Visibility = Visibility.Collapsed
                        Me.PauseButton.Visibility = Visibility.Visible
                        ' Playback starts only when a source has been set.
                        If Me.TortenixMediaPlayer.Source IsNot Nothing Then
                            Me.TortenixMediaPlayer.Play()
                        End If
                    End If
                End If
        End Select
    End Sub

    Private Sub RotateLeft_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Each click turns by 90 degrees, and the value isn't wrapped, so two left clicks give
        ' -180.
        TransformVal -= 90
    End Sub

    Private Sub RotateRight_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        TransformVal += 90
    End Sub

    Private Sub TortenixMediaPlayer_MediaEnded(sender As Object, e As RoutedEventArgs)

        ' At the end of the media, the control shows Play, rewinds to zero and pauses, so the next
        ' PlayPause starts from the beginning.
        Me.PlayButton.Visibility = Visibility.Visible
        Me.PauseButton.Visibility = Visibility.Collapsed
        ' Setting MediaSliderPos first moves the slider to the start at once instead of waiting
        ' for the next tick.
        Me.MediaSliderPos = 0
        Me.TortenixMediaPlayer.Position = TimeSpan.FromSeconds(Me.MediaSliderPos)
        If Me.TortenixMediaPlayer.CanPause Then
            Me.TortenixMediaPlayer.Pause()
        End If
    End Sub
End Class
