' Stand-in for Infragistics.Win.UltraWinTabControl of the commercial WinForms control library, which
' can't be had: a plain Control that shows one UltraTabPageControl per tab below a row of tab
' captions, with the library's Tabs, SelectedTab and tab events.

Imports System.Collections.ObjectModel

Namespace Infragistics.Win.UltraWinTabs
    Public Enum TabOrientation
        [Default] = 0
        TopLeft
        TopRight
        BottomLeft
        BottomRight
        LeftTop
        LeftBottom
        RightTop
        RightBottom
    End Enum

    Public Enum TabStyle
        [Default] = 0
    End Enum
End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Public Enum UltraTabControlStyle
        [Default] = 0
        Flat
        PropertyPage
        Office2003
        VisualStudio2005
        Office2007Ribbon
        Office2010
        Wizard
        Excel
        StateButtons
        NotePage
        VisualStudio
        Visio
        Normal = [Default]
        Office2010Ribbon
        SquareColored
        WindowsVistaCalendar
        VisualStudio2008
        ExplorerBarGroup
        IE7
        IE8Vista
    End Enum

    ''' <summary>A page of controls.</summary>
    Public Class UltraTabPage
        Inherits Panel
    End Class

    ''' <summary>The page of controls that one tab shows.</summary>
    Public Class UltraTabPageControl
        Inherits UltraTabPage
        Implements ISupportInitialize
        Public Property Tab As UltraTab
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Controls shown on every tab.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTab
        Private m_TabPage As UltraTabPageControl
        Private m_Visible As Boolean = True
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property Enabled As Boolean = True
        Public Property Appearance As New Appearance()
        Public Property Control As UltraTabControl
        Public Property TabPage As UltraTabPageControl
            Get
                Return m_TabPage
            End Get
            Set(value As UltraTabPageControl)
                m_TabPage = value
                If value IsNot Nothing Then value.Tab = Me
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                If Control IsNot Nothing Then Control.Invalidate()
            End Set
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return If(Control Is Nothing, -1, Control.Tabs.IndexOf(Me))
            End Get
        End Property
        Public Property Selected As Boolean
            Get
                Return Control IsNot Nothing AndAlso Control.SelectedTab Is Me
            End Get
            Set(value As Boolean)
                If value AndAlso Control IsNot Nothing Then Control.SelectedTab = Me
            End Set
        End Property
        Public Property Active As Boolean
            Get
                Return Selected
            End Get
            Set(value As Boolean)
                Selected = value
            End Set
        End Property
    End Class

    Partial Public Class UltraTabsCollection
        Inherits Collection(Of UltraTab)
        Private ReadOnly m_Owner As UltraTabControl
        Friend Sub New(owner As UltraTabControl)
            m_Owner = owner
        End Sub
        Default Public Overloads ReadOnly Property Item(key As String) As UltraTab
            Get
                Return Me.First(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As UltraTab)
            item.Control = m_Owner
            MyBase.InsertItem(index, item)
            m_Owner.TabsChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            m_Owner.TabsChanged()
        End Sub
        Public Sub AddRange(tabs As UltraTab())
            For Each t In tabs
                Add(t)
            Next
        End Sub
        Public Overloads Function Add(key As String, text As String) As UltraTab
            Dim t As New UltraTab(key) With {.Text = text}
            Dim page As New UltraTabPageControl()
            t.TabPage = page
            m_Owner.Controls.Add(page)
            Add(t)
            Return t
        End Function
        Public Overloads Function Add(key As String) As UltraTab
            Return Add(key, key)
        End Function
    End Class

#Region "Event arguments"
    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs
        Public Sub New(previousSelectedTab As UltraTab, tab As UltraTab)
            Me.PreviousSelectedTab = previousSelectedTab
            Me.Tab = tab
        End Sub
        Public ReadOnly Property PreviousSelectedTab As UltraTab
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Class SelectedTabChangingEventArgs
        Inherits CancelableTabEventArgs
        Public Sub New(tab As UltraTab)
            MyBase.New(tab)
        End Sub
    End Class

    Public Class CancelableTabEventArgs
        Inherits CancelEventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Class TabEventArgs
        Inherits EventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    ''' <summary>The tab that has become active.</summary>
    Public Class ActiveTabChangedEventArgs
        Inherits TabEventArgs
        Public Sub New(tab As UltraTab)
            MyBase.New(tab)
        End Sub
    End Class
#End Region

    ''' <summary>Tabs over pages; the selected tab's page is the one shown.</summary>
    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize
        Private Const HeaderHeight As Integer = 22
        Private ReadOnly m_Tabs As UltraTabsCollection
        Private m_SelectedTab As UltraTab
        Private m_SharedControlsPage As UltraTabSharedControlsPage

        Public Event SelectedTabChanged As EventHandler(Of SelectedTabChangedEventArgs)
        Public Event SelectedTabChanging As EventHandler(Of SelectedTabChangingEventArgs)
        Public Event ActiveTabChanged As EventHandler(Of ActiveTabChangedEventArgs)
        Public Event TabClosing As EventHandler(Of CancelableTabEventArgs)
        Public Event TabClosed As EventHandler(Of TabEventArgs)

        Public Sub New()
            m_Tabs = New UltraTabsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
            Get
                Return m_Tabs
            End Get
        End Property
        Public Property Style As UltraTabControlStyle
        Public Property TabOrientation As Infragistics.Win.UltraWinTabs.TabOrientation
        Public Property AllowTabClosing As Boolean
        Public Property Appearance As New Appearance()
        Public Property ClientAreaAppearance As New Appearance()
        Public Property SelectedTabAppearance As New Appearance()
        Public Property ActiveTabAppearance As New Appearance()
        Public Property TabHeaderAreaAppearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property ShowTabListButton As DefaultableBoolean
        Public Property MinTabWidth As Integer
        Public Property ViewStyle As Integer
        Public Property TabButtonStyle As UIElementButtonStyle
        Public Property CloseButtonLocation As Integer
        Public Property InterTabSpacing As Integer

        Public Property SharedControlsPage As UltraTabSharedControlsPage
            Get
                Return m_SharedControlsPage
            End Get
            Set(value As UltraTabSharedControlsPage)
                m_SharedControlsPage = value
                If value IsNot Nothing Then PlacePage(value)
            End Set
        End Property

        Public ReadOnly Property SharedControls As ControlCollection
            Get
                If m_SharedControlsPage Is Nothing Then SharedControlsPage = New UltraTabSharedControlsPage()
                Return m_SharedControlsPage.Controls
            End Get
        End Property

        Public Property SelectedTab As UltraTab
            Get
                Return m_SelectedTab
            End Get
            Set(value As UltraTab)
                If value Is m_SelectedTab Then Return
                Dim changing As New SelectedTabChangingEventArgs(value)
                RaiseEvent SelectedTabChanging(Me, changing)
                If changing.Cancel Then Return
                Dim previous = m_SelectedTab
                m_SelectedTab = value
                ShowSelectedPage()
                RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(previous, value))
                RaiseEvent ActiveTabChanged(Me, New ActiveTabChangedEventArgs(value))
            End Set
        End Property

        Public Property ActiveTab As UltraTab
            Get
                Return SelectedTab
            End Get
            Set(value As UltraTab)
                SelectedTab = value
            End Set
        End Property

        Friend Sub TabsChanged()
            If m_SelectedTab Is Nothing OrElse Not m_Tabs.Contains(m_SelectedTab) Then
                m_SelectedTab = m_Tabs.FirstOrDefault(Function(t) t.Visible)
            End If
            ShowSelectedPage()
        End Sub

        Private Sub PlacePage(page As Control)
            page.SetBounds(0, HeaderHeight, Math.Max(0, Width), Math.Max(0, Height - HeaderHeight))
            page.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End Sub

        Private Sub ShowSelectedPage()
            For Each t In m_Tabs
                If t.TabPage Is Nothing Then Continue For
                PlacePage(t.TabPage)
                t.TabPage.Visible = (t Is m_SelectedTab)
                If t Is m_SelectedTab Then t.TabPage.BringToFront()
            Next
            Invalidate()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            PlacePage(e.Control)
            ShowSelectedPage()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            For Each c As Control In Controls
                PlacePage(c)
            Next
        End Sub

        Private Function HeaderRects() As List(Of KeyValuePair(Of UltraTab, Rectangle))
            Dim result As New List(Of KeyValuePair(Of UltraTab, Rectangle))
            Dim x = 2
            For Each t In m_Tabs
                If Not t.Visible Then Continue For
                Dim w = TextRenderer.MeasureText(If(t.Text, ""), Font).Width + 16
                result.Add(New KeyValuePair(Of UltraTab, Rectangle)(t, New Rectangle(x, 1, w, HeaderHeight - 2)))
                x += w + 2
            Next
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each kv In HeaderRects()
                If kv.Key Is m_SelectedTab Then e.Graphics.FillRectangle(SystemBrushes.ControlLightLight, kv.Value)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, kv.Value)
                TextRenderer.DrawText(e.Graphics, kv.Key.Text, Font, kv.Value, ForeColor)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For Each kv In HeaderRects()
                If kv.Value.Contains(e.Location) AndAlso kv.Key.Enabled Then SelectedTab = kv.Key
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            TabsChanged()
        End Sub
    End Class

End Namespace
