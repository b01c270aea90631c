' Stand-in for Infragistics.Win.UltraWinDock of the commercial WinForms control library (the dock
' manager, its dock areas and panes, and the docking/unpinned-tab host controls the designers
' place), which can't be had. The host controls are plain panels that hold what the designers add
' to them; a pane's Closed hides or shows the window that holds its control.

Namespace Infragistics.Win.UltraWinDock

    Public Enum DockedLocation
        Floating = 0
        DockedLeft
        DockedRight
        DockedTop
        DockedBottom
    End Enum

    Public Enum ChildPaneStyle
        [Default] = 0
        HorizontalSplit
        VerticalSplit
        TabGroup
        SlidingGroup
    End Enum

    Public MustInherit Class DockablePaneBase
        Public Sub New(key As Guid)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As Guid
        Public Property Text As String
        Public Property Size As Size
    End Class

    Public Class DockablePanesCollection
        Inherits List(Of DockablePaneBase)
        Public Overloads Sub AddRange(panes As DockablePaneBase())
            MyBase.AddRange(panes)
        End Sub
    End Class

    ''' <summary>A pane that shows one control; Closed hides the docked window that holds it.</summary>
    Public Class DockableControlPane
        Inherits DockablePaneBase
        Private m_Closed As Boolean

        Public Sub New(key As Guid, floatingParent As Guid, floatingIndex As Integer, dockedParent As Guid, dockedIndex As Integer)
            MyBase.New(key)
        End Sub

        Public Property Control As Control
        Public Property OriginalControlBounds As Rectangle

        Public Property Closed As Boolean
            Get
                Return m_Closed
            End Get
            Set(value As Boolean)
                m_Closed = value
                If Control Is Nothing Then Return
                Dim holder As Control = If(TypeOf Control.Parent Is DockableWindow, Control.Parent, Control)
                holder.Visible = Not value
            End Set
        End Property
    End Class

    Public Class DockAreaPane
        Inherits DockablePaneBase
        Public Sub New(location As DockedLocation, key As Guid)
            MyBase.New(key)
            DockedLocation = location
        End Sub
        Public ReadOnly Property DockedLocation As DockedLocation
        Public Property DockedBefore As Guid
        Public Property ChildPaneStyle As ChildPaneStyle
        Public ReadOnly Property Panes As New DockablePanesCollection()
    End Class

    Public Class DockAreasCollection
        Inherits List(Of DockAreaPane)
        Public Overloads Sub AddRange(areas As DockAreaPane())
            MyBase.AddRange(areas)
        End Sub
    End Class

    ''' <summary>Keeps the dock areas the designer lays out; ControlPanes lists their control panes in order.</summary>
    Public Class UltraDockManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property DockAreas As New DockAreasCollection()
        Public Property HostControl As Control

        Public ReadOnly Property ControlPanes As List(Of DockableControlPane)
            Get
                Dim panes As New List(Of DockableControlPane)
                For Each area In DockAreas
                    For Each p In area.Panes
                        If TypeOf p Is DockableControlPane Then panes.Add(CType(p, DockableControlPane))
                    Next
                Next
                Return panes
            End Get
        End Property
    End Class

    Public Class UnpinnedTabArea
        Inherits Panel
        Public Property Owner As UltraDockManager
    End Class

    Public Class AutoHideControl
        Inherits Panel
        Public Property Owner As UltraDockManager
    End Class

    Public Class WindowDockingArea
        Inherits Panel
        Public Property Owner As UltraDockManager
    End Class

    Public Class DockableWindow
        Inherits Panel
        Public Property Owner As UltraDockManager
    End Class

End Namespace
