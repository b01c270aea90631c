Imports Tortenix.Xperios.Core

Public Class HelpPopupViewModel
    Inherits BaseViewModel

    Private ReadOnly HelpTimer As System.Timers.Timer

    ''' <summary>
    ''' Where the help information should be displayed relative to the object that the help text is associated with.
    ''' </summary>

    Public Enum DisplayLocationEnum
        InWindow
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum

    ''' <summary>
    ''' All three values are in seconds.
    ''' </summary>
    Public Const DisplayPeriodConst As Integer = 10
    Public Const DisplayDelay As Integer = 5
    Public Const DisplayCharsPerSecond As Integer = 15

    Private m_DisplayLocation As DisplayLocationEnum
    Public Property DisplayLocation As DisplayLocationEnum
        Set(value As DisplayLocationEnum)
            If ChangePropertyValue(m_DisplayLocation, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(TopLeftVisible))
                RaisePropertyChanged(NameOf(TopRightVisible))
                RaisePropertyChanged(NameOf(BottomLeftVisible))
                RaisePropertyChanged(NameOf(BottomRightVisible))
            End If
        End Set
        Get
            Return m_DisplayLocation
        End Get
    End Property

    Private m_DisplayState As Boolean = False
    ''' <summary>
    ''' Indicates whether the Help Popup should be displayed or not.   Set to true the popup will only close if the user clicks on the close command or 
    ''' together after the set period.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Property DisplayState As Boolean
        Set(value As Boolean)
            If ChangePropertyValue(m_DisplayState, value) Then
                RaisePropertyChanged()
                If value Then
                    HelpTimer.Stop()
                    HelpTimer.Start()
                End If
            End If
        End Set
        Get
            Return m_DisplayState
        End Get
    End Property

    Private m_HelpText As String
    ''' <summary>
    ''' Indicates the help text to be displayed in the Popuop Window
    ''' </summary>
    ''' <returns>String</returns>
    Public Property HelpText As String
        Set(value As String)
            If ChangePropertyValue(m_HelpText, value) Then
                RaisePropertyChanged()
                ' Integer division truncates. For 300 characters, 5 + 300 \ 15 = 25 seconds. For
                ' 60 characters, 5 + 4 = 9, which is raised to the 10 second minimum; texts of 75
                ' characters or more exceed that minimum.
                Dim Secs As Integer = DisplayDelay + Len(HelpText) \ DisplayCharsPerSecond
                If Secs < DisplayPeriodConst Then
                    DisplayPeriod = DisplayPeriodConst
                Else
                    DisplayPeriod = Secs
                End If
            End If
        End Set
        Get
            Return m_HelpText
        End Get
    End Property

    Private m_DisplayPeriod As Integer
    ''' <summary>
    ''' Used to indicate the period over which help should be displayed.   This can be set by the code to change it for different periods
    ''' based on the size of the help text message being displayed.  This has to be more than 3 seconds unless this is the situation
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Property DisplayPeriod As Integer
        Set(value As Integer)
            ' Restarting the timer gives every new text its full period, measured from the moment
            ' it is set. The timer interval is in milliseconds.
            m_DisplayPeriod = value
            HelpTimer.Stop()
            HelpTimer.Interval = m_DisplayPeriod * 1000
            HelpTimer.Start()
        End Set
        Get
            Return m_DisplayPeriod
        End Get
    End Property

    Public ReadOnly Property TopLeftVisible As Boolean
        Get
            Return DisplayLocation = DisplayLocationEnum.TopLeft
        End Get
    End Property
    Public ReadOnly Property TopRightVisible As Boolean
        Get
            Return DisplayLocation = DisplayLocationEnum.TopRight
        End Get
    End Property
    Public ReadOnly Property BottomLeftVisible As Boolean
        Get
            Return DisplayLocation = DisplayLocationEnum.BottomLeft
        End Get
    End Property
    Public ReadOnly Property BottomRightVisible As Boolean
        Get
            Return DisplayLocation = DisplayLocationEnum.BottomRight
        End Get
    End Property

    ''' <summary>
    ''' Close Button = CommandExecute("Close")
    ''' </summary>
    ''' 
    Public ReadOnly Property Command As Object
        Get
            If m_Command Is Nothing Then
                Dim CmdFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_Command = CmdFactory.CreateCommandInstance(AddressOf CommandExecute, AddressOf CommandCanExecute)
            End If
            Return m_Command
        End Get
    End Property
    Private m_Command As Object

    Private Function CommandCanExecute() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Executes commands for the Popup Window
    ''' </summary>
    Public Sub CommandExecute(Param As String)
        Select Case Param
            Case "Close"
                ' In the case of the Popup Window - we set display to false to close the window
                DisplayState = False
        End Select
    End Sub

    ''' <summary>
    ''' Initialises the ViewModel - ensures that DisplayState is Init to FALSE and reconnects the Date TImer for the correct period
    ''' </summary>

    Public Sub New()
        MyBase.New()
        DisplayState = False
        ' The timer repeats, so DisplayState is set back to False every period, not just once.
        HelpTimer = New System.Timers.Timer With {.Interval = 1000 * DisplayPeriodConst}
        HelpTimer.Start()
        AddHandler HelpTimer.Elapsed, Sub() DisplayState = False
    End Sub

End Class
