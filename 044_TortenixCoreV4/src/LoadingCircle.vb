Imports System.Drawing.Drawing2D

''' <summary>
''' A busy indicator: spokes round a circle, the brightest spoke moving on while Active is set.
''' </summary>
Public Class LoadingCircle
    Inherits Control

    Public Enum StylePresets
        MacOSX
        Firefox
        IE7
        Win7
        Custom
    End Enum

    Private WithEvents m_Timer As New Timer
    Private m_Active As Boolean
    Private m_Color As Color = Color.DarkGray
    Private m_InnerCircleRadius As Integer = 8
    Private m_OuterCircleRadius As Integer = 10
    Private m_NumberSpoke As Integer = 10
    Private m_SpokeThickness As Integer = 4
    Private m_StylePreset As StylePresets = StylePresets.Custom
    Private m_Progress As Integer

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        m_Timer.Interval = 100
    End Sub

    ''' <summary>
    ''' While True the spokes turn; False stops them where they are.
    ''' </summary>
    Public Property Active As Boolean
        Get
            Return m_Active
        End Get
        Set(value As Boolean)
            m_Active = value
            m_Timer.Enabled = value
            Invalidate()
        End Set
    End Property

    Public Property Color As Color
        Get
            Return m_Color
        End Get
        Set(value As Color)
            m_Color = value
            Invalidate()
        End Set
    End Property

    Public Property InnerCircleRadius As Integer
        Get
            Return m_InnerCircleRadius
        End Get
        Set(value As Integer)
            m_InnerCircleRadius = value
            Invalidate()
        End Set
    End Property

    Public Property OuterCircleRadius As Integer
        Get
            Return m_OuterCircleRadius
        End Get
        Set(value As Integer)
            m_OuterCircleRadius = value
            Invalidate()
        End Set
    End Property

    Public Property NumberSpoke As Integer
        Get
            Return m_NumberSpoke
        End Get
        Set(value As Integer)
            If value > 0 Then m_NumberSpoke = value
            Invalidate()
        End Set
    End Property

    Public Property SpokeThickness As Integer
        Get
            Return m_SpokeThickness
        End Get
        Set(value As Integer)
            If value > 0 Then m_SpokeThickness = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Milliseconds between two steps of the turn.
    ''' </summary>
    Public Property RotationSpeed As Integer
        Get
            Return m_Timer.Interval
        End Get
        Set(value As Integer)
            If value > 0 Then m_Timer.Interval = value
        End Set
    End Property

    ''' <summary>
    ''' A preset sets the spokes and radii of that look; Custom keeps the values as set.
    ''' </summary>
    Public Property StylePreset As StylePresets
        Get
            Return m_StylePreset
        End Get
        Set(value As StylePresets)
            m_StylePreset = value
            Select Case value
                Case StylePresets.MacOSX
                    SetLook(13, 2, 5, 11)
                Case StylePresets.Firefox
                    SetLook(9, 4, 6, 7)
                Case StylePresets.IE7
                    SetLook(24, 4, 7, 9)
                Case StylePresets.Win7
                    SetLook(12, 3, 4, 8)
            End Select
        End Set
    End Property

    Private Sub SetLook(Spokes As Integer, Thickness As Integer, Inner As Integer, Outer As Integer)
        m_NumberSpoke = Spokes
        m_SpokeThickness = Thickness
        m_InnerCircleRadius = Inner
        m_OuterCircleRadius = Outer
        Invalidate()
    End Sub

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        m_Progress = (m_Progress + 1) Mod m_NumberSpoke
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        Dim Centre As New PointF(Width / 2.0F, Height / 2.0F)
        For i As Integer = 0 To m_NumberSpoke - 1
            ' The spoke at the current step is drawn in full colour, the ones behind it fade.
            Dim Age As Integer = (m_Progress - i + m_NumberSpoke) Mod m_NumberSpoke
            Dim Alpha As Integer = If(m_Active, 255 - Age * 200 \ m_NumberSpoke, 100)
            Dim Angle As Double = 2 * Math.PI * i / m_NumberSpoke
            Dim Inner As New PointF(Centre.X + CSng(m_InnerCircleRadius * Math.Cos(Angle)), Centre.Y + CSng(m_InnerCircleRadius * Math.Sin(Angle)))
            Dim Outer As New PointF(Centre.X + CSng(m_OuterCircleRadius * Math.Cos(Angle)), Centre.Y + CSng(m_OuterCircleRadius * Math.Sin(Angle)))
            Using SpokePen As New Pen(Color.FromArgb(Alpha, m_Color), m_SpokeThickness)
                SpokePen.StartCap = LineCap.Round
                SpokePen.EndCap = LineCap.Round
                e.Graphics.DrawLine(SpokePen, Inner, Outer)
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then m_Timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
