' Holds a help popup's text, corner placement and visibility, and hides it through a one-shot
' timer. Setting HelpText works out DisplayPeriod, which restarts the timer for that many seconds.
' Setting DisplayState to True restarts the countdown. The timer's Elapsed handler sets it back to
' False. DisplayLocation drives four corner flags, and a lazily built command hides the popup on
' "Close".
Imports System.Timers

Partial Public Class HelpPopupViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' InWindow is the zero value and so the default placement, which leaves all four corner flags
    ''' false.
    ''' </summary>
    Enum DisplayLocationEnum
        InWindow
        TopLeft
        TopRight
        BottomLeft
        BottomRight
        ' In the middle of the window, with no corner pointer.
        MIDDLE = InWindow
    End Enum

    Private ReadOnly HelpTimer As Timer

    Public Sub New()
        ' This runs before HelpTimer exists without harm, because the setter touches the timer
        ' only for True.
        DisplayState = False
        ' The timer runs from construction at 10 seconds, before any text is set, and fires once
        ' per start since AutoReset is off.
        HelpTimer = New Timers.Timer
        HelpTimer.Interval = 10000
        HelpTimer.AutoReset = False
        HelpTimer.Start()
        ' No SynchronizingObject is set, so Elapsed runs on a thread-pool thread and the
        ' DisplayState notice is raised from there.
        AddHandler HelpTimer.Elapsed, Sub()
                                          DisplayState = False
                                      End Sub

    End Sub

    Private m_DisplayLocation As DisplayLocationEnum

    Public Property DisplayLocation() As DisplayLocationEnum
        Get
            Return m_DisplayLocation
        End Get


        Set(value As DisplayLocationEnum)

            ' Any placement change can flip any corner flag, so all four are announced.
            If ChangePropertyValue(Me.m_DisplayLocation, value) Then
                RaisePropertyChanged("DisplayLocation")
                RaisePropertyChanged("TopLeftVisible")
                RaisePropertyChanged("TopRightVisible")
                RaisePropertyChanged("BottomLeftVisible")
                RaisePropertyChanged("BottomRightVisible")
            End If
        End Set

    End Property

    Private m_DisplayState As Boolean = False

    Public Property DisplayState() As Boolean
        Get
            Return m_DisplayState
        End Get


        Set(value As Boolean)

            If ChangePropertyValue(Me.m_DisplayState, value) Then
                ' Stop then Start resets the countdown to its full interval, so showing the popup
                ' again gives a fresh period. Hiding leaves the timer running, and its later
                ' Elapsed sets a False that is already False.
                If value Then
                    HelpTimer.Stop()
                    HelpTimer.Start()
                End If
                RaisePropertyChanged("DisplayState")
            End If
        End Set

    End Property

    Private m_HelpText As String


    Public Property HelpText As String
        Get
            Return m_HelpText
        End Get

        Set(value As String)
            If ChangePropertyValue(Me.m_HelpText, value) Then
                RaisePropertyChanged("HelpText")

                ' Seconds shown: 5 plus one per 15 characters, at least 10. A 60-character text
                ' gives 5 + 4 = 9, raised to 10; 150 characters give 5 + 10 = 15. Nothing counts
                ' as no characters.
                Dim res As Integer = 5 + Len(HelpText) \ 15
                If res < 10 Then
                    DisplayPeriod = 10
                Else
                    DisplayPeriod = res
                End If

            End If

        End Set
    End Property

    Private m_DisplayPeriod As Integer

    Public Property DisplayPeriod As Integer
        Get
            Return m_DisplayPeriod
        End Get

        Set(value As Integer)
            ' There is no change check, so every set restarts the countdown, e.g. 15 becomes 15000
            ' ms. An interval of zero or less is rejected by System.Timers.Timer; the HelpText
            ' path always passes at least 10.
            m_DisplayPeriod = value
            HelpTimer.Stop()
            HelpTimer.Interval = m_DisplayPeriod * 1000
            HelpTimer.Start()
        End Set
    End Property


    Public ReadOnly Property TopLeftVisible As Boolean
        Get
            ' Each flag is true only for its own corner.
            If DisplayLocation = DisplayLocationEnum.TopLeft Then Return True Else Return False
        End Get


    End Property
    Public ReadOnly Property TopRightVisible As Boolean
        Get
            If DisplayLocation = DisplayLocationEnum.TopRight Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property BottomLeftVisible As Boolean
        Get
            If DisplayLocation = DisplayLocationEnum.BottomLeft Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property BottomRightVisible As Boolean
        Get
            If DisplayLocation = DisplayLocationEnum.BottomRight Then Return True Else Return False
        End Get
    End Property

    Private m_Command As Object

    Public ReadOnly Property Command As Object
        Get
            ' The command is built once and cached; the factory comes from Bootstrapper on the
            ' first read.
            If m_Command Is Nothing Then
                Dim x As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_Command = x.CreateCommandInstance(Sub(p As Object)
                                                        ' The Object parameter goes to a String parameter,
                                                        ' so it is converted on the call.
                                                        CommandExecute(p)
                                                    End Sub,
                                                    Function(p As Object)
                                                        Return CommandCanExecute()
                                                    End Function)
            End If

            Return m_Command

        End Get

    End Property

    Private Function CommandCanExecute() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Only "Close" does anything; it hides the popup, and any other value is ignored.
    ''' </summary>
    Public Sub CommandExecute(Param As String)

        Select Case Param
            Case "Close"
                DisplayState = False
        End Select

    End Sub

End Class
