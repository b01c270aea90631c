' Hosts a report design surface inside a Windows Forms user control, with docking panels for a
' toolbox, explorers and a property grid around a WPF canvas in the first tab. LoadDesign finds
' that canvas inside the tab's hosted WPF content and gives it the design. It then loads
' sub-reports, fills the explorers and calls SaveState. ZoomFactor scales the canvas with a render
' transform. The clipboard list and its common-type query serve copy and paste. ProcessKeyDown
' maps keyboard input to nudge, delete, undo, redo and select-all operations and reports whether
' it handled the key.
Imports System.Resources
Imports System.Drawing.Text
Imports System.Windows.Media
Imports Tortenix.Insight.ReportDesignControls
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Win.UltraWinGrid.UltraCombo
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinTabControl
Imports System.Reflection.Emit
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc
Imports System.IO.Compression
Imports Tortenix.DataObject

Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl
    Implements IReportDesigner

    Friend WithEvents DockManager As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _ReportDesignerAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents _ReportDesignerUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ReportDesignerUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ReportDesignerUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ReportDesignerUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents barToolBox As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents pnlExplorer As System.Windows.Forms.Panel
    Friend WithEvents pnlProperties As System.Windows.Forms.Panel
    Friend WithEvents pnlHostContainer As System.Windows.Forms.Panel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents tabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UIElementPropertyGrid As Tortenix.Insight.DesignUIElementPropertyGrid
    Friend WithEvents UiElementExplorer As Tortenix.Insight.DesignUIElementExplorer
    Friend WithEvents tvFieldExplorer As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents txtReceiveDesignFocus As System.Windows.Forms.TextBox
    Friend WithEvents WindowDockingArea2 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow4 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow3 As Infragistics.Win.UltraWinDock.DockableWindow

    Public Event Modified As ModifiedEventHandler
    Public Event SelectedObjectsChanged As SelectedObjectsChangedEventHandler
    Public Event ToolboxItemSelected As ToolboxItemSelectedEventHandler
    Public Event UIElementMouseOver As UIElementMouseOverEventHandler

    Private DesignUICanvas As Tortenix.Insight.ReportDesignControls.DesignUICanvas
    Private curToolBarItem As UltraExplorerBarItem = Nothing
    Private m_DataSource As Object
    Private m_ClipboardObjects As List(Of DisplayObject)
    ''' <summary>
    ''' Zoom is held as a whole percentage, and 100 means unscaled. Because the backing field is
    ''' Integer, a fractional Double given to ZoomFactor is rounded when it is stored.
    ''' </summary>
    Private m_ZoomFactor As Integer = 100
    Private m_SaveImagesFlag As Boolean = False


#Region "Undo/Redo system"
    Private Property UndoImageList As New SortedDictionary(Of Integer, Dictionary(Of String, ReportImage))
    Friend Property UndoList As New List(Of String)
    Friend Property UndoPosition As Integer
#End Region

#Region "Public Properties"


    Protected Friend Property ZoomFactor() As Double
        Get
            Return m_ZoomFactor
        End Get
        Set(ByVal value As Double)
            m_ZoomFactor = value
            ' The / operator divides as floating point, so a zoom of 150 gives a scale of 1.5 on
            ' both axes rather than 1. Setting the transform alone does not change the canvas
            ' layout size, so ResizeDesignUICanvas runs next.
            Dim scaling As ScaleTransform = New ScaleTransform((m_ZoomFactor / 100), (m_ZoomFactor / 100))
            DesignUICanvas.RenderTransform = scaling
            ResizeDesignUICanvas()

        End Set
    End Property
    Protected Friend ReadOnly Property ClipboardObjects As List(Of DisplayObject)
        Get
            ' The list is created on first access, so callers get an empty list rather than
            ' Nothing.
            If m_ClipboardObjects Is Nothing Then m_ClipboardObjects = New List(Of DisplayObject)
            Return m_ClipboardObjects
        End Get
    End Property
    Protected Friend ReadOnly Property Design() As InsightReportBase
        Get
            If DesignUICanvas Is Nothing Then Return Nothing
            Return DesignUICanvas.Design
        End Get
    End Property
    ''' <summary>
    ''' First checks whether every clipboard item has the same exact type. If the items are mixed,
    ''' it checks whether all their immediate base types match. For example, two items of one class
    ''' return that class, and items of two classes that both derive directly from one class return
    ''' that parent. The result is Nothing when the clipboard is empty or the base types also
    ''' differ. Each item is cast to BaseField by the loops, so other DisplayObject kinds would
    ''' raise a cast error.
    ''' </summary>
    Protected Friend ReadOnly Property ClipboardObjectsCommonClassType() As Type
        Get
            Dim retVal As Type = Nothing

            For Each displayObj As BaseField In ClipboardObjects
                Dim t As Type = displayObj.GetType
                If retVal Is Nothing Then
                    retVal = t
                Else
                    If Not retVal Is t Then
                        retVal = Nothing
                        Exit For
                    End If
                End If
            Next

            ' Nothing here means either the exact types differed or the list was empty. In the
            ' empty case the second pass also yields Nothing.
            If retVal Is Nothing Then
                For Each displayObj As BaseField In ClipboardObjects
                    Dim t As Type = displayObj.GetType.BaseType
                    If retVal Is Nothing Then
                        retVal = t
                    Else
                        If Not retVal Is t Then
                            retVal = Nothing
                            Exit For
                        End If
                    End If
                Next

            End If

            Return retVal
        End Get
    End Property


    Public ReadOnly Property Datasource() As Object Implements IReportDesigner.Datasource

        Get
            Return m_DataSource
        End Get
    End Property
#End Region
#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        ' User painting with double buffering reduces flicker when the control redraws.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        ' This must follow InitializeComponent, because the host panel is created there.
        AddCanvas(pnlHostContainer)
    End Sub

#End Region
    ''' <summary>
    ''' The data source is stored before anything else, so the field explorer populated below can
    ''' use it.
    ''' </summary>
    Public Sub LoadDesign(ByVal Design As InsightReportShared, ByVal ds As Object)
        m_DataSource = ds

        Dim customXMLControl As UltraTab = Me.tabControl.Tabs(0)
        If customXMLControl IsNot Nothing Then

            ' The first tab is expected to hold a Panel whose first child is an ElementHost
            ' wrapping a DesignSurface. DirectCast and CType throw if that layout differs.
            Dim customControlPanel As Panel = DirectCast(customXMLControl.TabPage.Controls(0), Panel)

            Dim elementHost As System.Windows.Forms.Integration.ElementHost = DirectCast(customControlPanel.Controls(0), System.Windows.Forms.Integration.ElementHost)

            DesignUICanvas = CType(elementHost.Child, DesignSurface).DesignUICanvas
            DesignUICanvas.Design = Design
            ' Calls the parameterless overload, which works from the design just assigned to the
            ' canvas.
            LoadDesign()
            LoadSubReports(Design)
            Me.tabControl.Tabs(0).Selected = True
            Me.UIElementPropertyGrid.Clear()

            ' The field explorer is filled only for report designs.
            If Design.isReport Then
                PopulateFieldExplorer()
            End If
            PopulateImageList()
        End If

        ' This runs after the design and its sub-reports are loaded, so the state it records
        ' reflects the freshly loaded design.
        SaveState()

    End Sub
    ''' <summary>
    ''' Returns True only when the key was acted on, so the caller can stop further handling.
    ''' </summary>
    Public Function ProcessKeyDown(KeyCode As Integer) As Boolean
        Select Case KeyCode
            Case Keys.Left
                NudgeLeft()
                Return True
            Case Keys.Up
                NudgeUp()
                Return True
            Case Keys.Right
                NudgeRight()
                Return True
            Case Keys.Down
                ' Alt+Down calls the extending variant instead of a plain nudge.
                If My.Computer.Keyboard.AltKeyDown() Then
                    NudgeDownAndExtend()
                Else
                    NudgeDown()
                End If
                Return True
            Case Keys.Delete, Keys.Back
                DeleteObject()
                Return True
            ' Keys.Z is 90, so Keys.Z + 32 is 122, the lowercase character code. Either code is
            ' accepted. Without Ctrl, execution leaves the Select and the function returns its
            ' default of False.
            Case Keys.Z, Keys.Z + 32
                If My.Computer.Keyboard.CtrlKeyDown() Then
                    Undo()
                    Return True
                End If
            Case Keys.Y, Keys.Y + 32
                If My.Computer.Keyboard.CtrlKeyDown() Then
                    Redo()
                    Return True
                End If
            ' Ctrl with either A or NumPad0 triggers select-all. Without Ctrl, the function falls
            ' through and returns False.
            Case Keys.A, Keys.NumPad0
                If My.Computer.Keyboard.CtrlKeyDown() Then
                    SelectAllInArea()
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Function
End Class
