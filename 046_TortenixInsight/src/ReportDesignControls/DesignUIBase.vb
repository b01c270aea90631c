' Base for designer elements: each is a Canvas that adds itself to a drag canvas while keeping a
' separate owner canvas, and it draws lines and rectangles as children. Selection is shown by a
' DesignUISelectedObjects overlay, created only once the element becomes selectable. Template
' locking is passed on to the anchor of display objects.
Imports System.Windows

Namespace ReportDesignControls
	' Base class used by all UI components.
	Public MustInherit Class DesignUIBase
		Inherits Controls.Canvas

#Region "Members"
		Private m_OwnerCanvas As Controls.Canvas
		Private m_Selected As DesignUISelectedObjects
		Private m_IsSelectable As Boolean
		Private m_TemplateLocked As Boolean
#End Region

#Region "Accessors"
		Protected Friend Property OwnerCanvas As Controls.Canvas
			Get
				Return m_OwnerCanvas
			End Get
			Set(value As Controls.Canvas)
				m_OwnerCanvas = value
			End Set
		End Property
		''' <summary>
		''' With no overlay, Selected reads False and setting it does nothing. Hidden, unlike
		''' Collapsed, keeps the overlay's layout space.
		''' </summary>
		Protected Friend Overridable Property Selected As Boolean
			Get
				If m_Selected Is Nothing Then
					Return False
				Else
					Return (m_Selected.Visibility = Visibility.Visible)
				End If
			End Get
			Set(value As Boolean)
				If Not m_Selected Is Nothing Then
					If value Then
						m_Selected.Visibility = Visibility.Visible
					Else
						m_Selected.Visibility = Visibility.Hidden
					End If
				End If
			End Set
		End Property
		Protected Friend Property IsSelectable As Boolean
			Get
				Return m_IsSelectable
			End Get
			Set(value As Boolean)
				' Turning selectability off keeps any existing overlay, so Selected still reads
				' and changes its visibility.
				m_IsSelectable = value
				If value Then
					If m_Selected Is Nothing Then
						m_Selected = New DesignUISelectedObjects(Me)
					End If
				End If
			End Set
		End Property
		Protected Friend Property TemplateLocked As Boolean
			Get
				Return m_TemplateLocked
			End Get
			Set(value As Boolean)
				m_TemplateLocked = value
				If TypeOf Me Is DesignUIDisplayObject Then
					CType(Me, DesignUIDisplayObject).DesignUIAnchor.TemplateLocked = TemplateLocked
				End If
			End Set
		End Property
#End Region

#Region "Constructor"
		Protected Friend Sub New(ByVal DragCanvas As Controls.Canvas, ByVal OwnerCanvas As Controls.Canvas)
			' The drag canvas may differ from OwnerCanvas; DesignUIBand, for one, sizes itself
			' from OwnerCanvas.
			DragCanvas.Children.Add(Me)
			Me.OwnerCanvas = OwnerCanvas
			SnapsToDevicePixels = True
		End Sub
#End Region

#Region "Drawing"
		Protected Friend Function DrawLine(Stroke As Windows.Media.Brush, X1 As Integer, X2 As Integer, Y1 As Integer, Y2 As Integer, StrokeThickness As Double) As Windows.Shapes.Line
			Dim ReturnLine As New Windows.Shapes.Line
			ReturnLine.Stroke = Stroke
			ReturnLine.StrokeThickness = StrokeThickness
			ReturnLine.X1 = X1
			ReturnLine.X2 = X2
			ReturnLine.Y1 = Y1
			ReturnLine.Y2 = Y2
			ReturnLine.Opacity = 1
			ReturnLine.SnapsToDevicePixels = True
			' The line is pinned at this element's origin, so its coordinates are offsets within
			' the element.
			SetTop(ReturnLine, 0)
			SetLeft(ReturnLine, 0)
			Children.Add(ReturnLine)
			Return ReturnLine
		End Function

		''' <summary>
		''' Unlike DrawLine, this adds the rectangle to the given canvas rather than to this
		''' element. Width and Height are Short, so they cannot exceed 32767.
		''' </summary>
		Protected Friend Function DrawRectangle(Canvas As Controls.Canvas, Stroke As Windows.Media.Brush, Width As Short, Height As Short, Left As Integer, Top As Integer) As Windows.Shapes.Rectangle
			Dim ReturnRectangle As New Windows.Shapes.Rectangle
			ReturnRectangle.Stroke = Stroke
			ReturnRectangle.Width = Width
			ReturnRectangle.Height = Height
			ReturnRectangle.Opacity = 0.5
			SetTop(ReturnRectangle, Top)
			SetLeft(ReturnRectangle, Left)
			Canvas.Children.Add(ReturnRectangle)
			Return ReturnRectangle
		End Function
#End Region

	End Class
End Namespace
