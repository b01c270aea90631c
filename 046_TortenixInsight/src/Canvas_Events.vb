' Event argument classes that carry data between parts of the report designer: property grid
' edits, explorer picks, canvas selection, element changes, drops onto the canvas, toolbox picks
' and mouse-over text. Each class only copies its constructor arguments into public, writable
' fields and has no other behavior. Array and list arguments are stored as the same references the
' caller passed, so later changes to them by the raiser are visible to handlers.
Option Explicit On
Option Strict On

Imports System.Windows
Imports System.Windows.Controls

Imports System.Windows.Forms

Imports Infragistics.Win.UltraWinListView

Imports Tortenix.Insight.ReportDesignControls

Public Class UIElementPropertyGrid_Modified_EventArgs : Inherits EventArgs

    Public ReportElements As ReportElement()
    Public PropertyName As String
    Public PropertyValue As Object

    Public Sub New(ByVal ReportElements As ReportElement(), ByVal PropertyName As String, ByVal PropertyValue As Object)

        Me.ReportElements = ReportElements
        Me.PropertyName = PropertyName
        Me.PropertyValue = PropertyValue

    End Sub

End Class

Public Class DesignUIElementExplorer_ReportItemSelected_EventArgs : Inherits EventArgs

    Public ReportElement As ReportElement
    Public Sub New(ByVal ReportElement As ReportElement)
        Me.ReportElement = ReportElement
    End Sub

End Class

Public Class DesignUICanvas_UIElementSelected_EventArgs : Inherits EventArgs

    Public SelectedObjects As List(Of DesignUIBase)
    Public SelectedObjectsCommonClassType As Type
    Public SelectedObjectsCommonDisplayObjectType As Type
    Public MouseButtonEventArgs As Input.MouseButtonEventArgs

    ''' <summary>
    ''' Overload for selections that did not come from a mouse button event.
    ''' </summary>
    Public Sub New(ByVal SelectedObjects As List(Of DesignUIBase), ByVal SelectedObjectsCommonClassType As Type, ByVal SelectedObjectsCommonDisplayObjectType As Type)

        Me.SelectedObjects = SelectedObjects
        Me.SelectedObjectsCommonClassType = SelectedObjectsCommonClassType
        Me.SelectedObjectsCommonDisplayObjectType = SelectedObjectsCommonDisplayObjectType
        ' Set explicitly so handlers can test for Nothing to tell a code-driven selection from a
        ' click.
        Me.MouseButtonEventArgs = Nothing

    End Sub

    ''' <summary>
    ''' Overload for selections made by a click, so handlers can read which button was used and
    ''' where.
    ''' </summary>
    Public Sub New(ByVal SelectedObjects As List(Of DesignUIBase), ByVal SelectedObjectsCommonClassType As Type, ByVal SelectedObjectsCommonDisplayObjectType As Type, ByVal MouseButtonEventArgs As Input.MouseButtonEventArgs)

        Me.SelectedObjects = SelectedObjects
        Me.SelectedObjectsCommonClassType = SelectedObjectsCommonClassType
        Me.SelectedObjectsCommonDisplayObjectType = SelectedObjectsCommonDisplayObjectType
        Me.MouseButtonEventArgs = MouseButtonEventArgs

    End Sub


End Class

Public Class DesignUICanvas_UIElementChanged_EventArgs : Inherits EventArgs

    Public UIElement As DesignUIBase

    ''' <summary>
    ''' The parameter is the general WPF UIElement, but it is narrowed here, so passing anything
    ''' other than a DesignUIBase throws InvalidCastException when the args are built; Nothing
    ''' passes through as Nothing.
    ''' </summary>
    Public Sub New(ByVal UIElement As UIElement)

        Me.UIElement = CType(UIElement, DesignUIBase)

    End Sub

End Class


Public Class DesignUICanvas_UIDropped_EventArgs : Inherits EventArgs

    Public UIDroppedObjects() As Object
    Public UIDropOntoObject As DesignUIBase
    Public UIDroppedPosition As Point

    Public Sub New(ByVal UIDroppedObjects() As Object, ByVal UIDropOntoObject As DesignUIBase, ByVal UIDroppedPosition As Point)

        Me.UIDroppedObjects = UIDroppedObjects
        Me.UIDropOntoObject = UIDropOntoObject
        Me.UIDroppedPosition = UIDroppedPosition

    End Sub


End Class

Public Class DesignUIToolBoxItemSelected_EventArgs : Inherits EventArgs

    Public DragElementType As ReportTypes.DragElementTypeEnum
    Public DragElementName As String
    ''' <summary>
    ''' Fully qualified as the WinForms type because the toolbox is a WinForms control, while the
    ''' canvas args use WPF Input types.
    ''' </summary>
    Public MouseEventArgs As System.Windows.Forms.MouseEventArgs

    Public Sub New(ByVal DragElementType As ReportTypes.DragElementTypeEnum, ByVal DragElementName As String, ByVal MouseEventArgs As System.Windows.Forms.MouseEventArgs)

        Me.DragElementType = DragElementType
        Me.DragElementName = DragElementName
        Me.MouseEventArgs = MouseEventArgs

    End Sub

End Class

Public Class DesignUICanvas_UIElementMouseOver_EventArgs : Inherits EventArgs

    Public MouseOverDescription As String

    Public Sub New(ByVal MouseOverDescription As String)

        Me.MouseOverDescription = MouseOverDescription

    End Sub

End Class
