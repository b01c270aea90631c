' Stand-in for Infragistics.Win.UltraWinStatusBar of the commercial WinForms control library, which
' can't be had: a plain Control that shows its panels' texts (and a progress panel's value) in a row.

Imports System.Collections.ObjectModel

Namespace Infragistics.Win.UltraWinStatusBar

    Public Enum PanelStyle
        [Default] = 0
        Text
        AutoStatusText
        ControlContainer
        [Date]
        Time
        KeyState
        Button
        StateButton
        Progress
        ProgressBar
        MDIList
        CursorPosition
        Marquee
        LinkLabel
        ZoomSlider
        Control
        TextAndProgressBar
    End Enum

    Public Enum PanelSizingMode
        [Default] = 0
        Adjustable
        Automatic
        Fixed
        Spring
    End Enum

    Public Enum ViewStyle
        [Default] = 0
        Standard
        Office2003
        Office2007
        VisualStudio2005
        OutlookExpress
        Browser
        StackedWideAlignment
    End Enum

    Partial Public Class ProgressBarInfo
        Private m_Value As Integer
        Friend Owner As UltraStatusPanel
        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property ShowLabel As Boolean = True
        Public Property Label As String
        Public Property Style As Integer
        Public Property Value As Integer
            Get
                Return m_Value
            End Get
            Set(value As Integer)
                m_Value = Math.Max(Minimum, Math.Min(Maximum, value))
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property
    End Class

    Public Class UltraStatusPanel
        Private m_Text As String = ""
        Friend Bar As UltraStatusBar
        Public Sub New()
            ProgressBarInfo.Owner = Me
        End Sub
        Public Property Key As String
        Public Property Style As PanelStyle
        Public Property SizingMode As PanelSizingMode
        Public Property Width As Integer = 100
        Public Property MinWidth As Integer
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property Control As Control
        Public Property ToolTipText As String
        Public Property Tag As Object
        Public Property Appearance As New Appearance()
        Public ReadOnly Property ProgressBarInfo As New ProgressBarInfo()
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, "")
                Changed()
            End Set
        End Property
        Friend Sub Changed()
            If Bar IsNot Nothing Then Bar.Invalidate()
        End Sub
    End Class

    Public Class StatusPanelsCollection
        Inherits Collection(Of UltraStatusPanel)
        Private ReadOnly m_Bar As UltraStatusBar
        Friend Sub New(bar As UltraStatusBar)
            m_Bar = bar
        End Sub
        Default Public Overloads ReadOnly Property Item(key As String) As UltraStatusPanel
            Get
                Return Me.First(Function(p) String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(p) String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As UltraStatusPanel)
            item.Bar = m_Bar
            MyBase.InsertItem(index, item)
            m_Bar.Invalidate()
        End Sub
        Public Sub AddRange(panels As UltraStatusPanel())
            For Each p In panels
                Add(p)
            Next
        End Sub
        Public Overloads Function Add(key As String) As UltraStatusPanel
            Dim p As New UltraStatusPanel() With {.Key = key}
            Add(p)
            Return p
        End Function
    End Class

    Public Class PanelEventArgs
        Inherits EventArgs
        Public Sub New(panel As UltraStatusPanel)
            Me.Panel = panel
        End Sub
        Public ReadOnly Property Panel As UltraStatusPanel
    End Class

    ''' <summary>A status bar of panels, docked at the bottom.</summary>
    Public Class UltraStatusBar
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly m_Panels As StatusPanelsCollection
        Public Event PanelClick As EventHandler(Of PanelEventArgs)
        Public Sub New()
            m_Panels = New StatusPanelsCollection(Me)
            Dock = DockStyle.Bottom
            Height = 23
        End Sub
        Public ReadOnly Property Panels As StatusPanelsCollection
            Get
                Return m_Panels
            End Get
        End Property
        Public Property ViewStyle As ViewStyle
        Public Property Appearance As New Appearance()
        Public Property PanelAppearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property SizeGripVisible As DefaultableBoolean
        Public Property BorderStyle As UIElementBorderStyle

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x = 2
            For Each p In m_Panels
                If Not p.Visible Then Continue For
                Dim w = If(p.SizingMode = PanelSizingMode.Spring, Math.Max(p.Width, Width - x - 2), p.Width)
                Dim r As New Rectangle(x, 2, w, Height - 4)
                If p.Style = PanelStyle.Progress OrElse p.Style = PanelStyle.ProgressBar Then
                    Dim info = p.ProgressBarInfo
                    Dim span = Math.Max(1, info.Maximum - info.Minimum)
                    e.Graphics.FillRectangle(SystemBrushes.Highlight, New Rectangle(r.X, r.Y, CInt(r.Width * (info.Value - info.Minimum) / span), r.Height))
                    If info.ShowLabel Then TextRenderer.DrawText(e.Graphics, info.Value & "%", Font, r, ForeColor)
                ElseIf p.Style <> PanelStyle.ControlContainer Then
                    TextRenderer.DrawText(e.Graphics, p.Text, Font, r, ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
                End If
                x += w + 2
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
