' Defines the two band types of the report design surface, an area and a sub-area, as canvas
' strips whose fill and opacity show whether they are selected and visible. Display objects are
' not children of the band: they sit beside it in the same parent canvas and name the band through
' OwnerCanvas. The height helpers scan that parent canvas for objects owned by the band and
' measure them from the band's own Canvas.Top, so the band must already be placed in a Canvas
' before they are called.
Imports System.Windows
Imports System.Windows.Controls

Namespace ReportDesignControls
    Public Class DesignUIArea
        Inherits DesignUIBase

        Dim m_DesignUIBaseLine As DesignUIBaseLine

#Region "Locals"
        ''' <summary>
        ''' Both flags start False; each setter repaints from the pair, so Selected and Visible may
        ''' be set in either order.
        ''' </summary>
        Private m_Visible As Boolean
        Private m_Selected As Boolean
#End Region

#Region "Properties"

        Protected Friend Overrides Property Selected() As Boolean
            Get
                Return m_Selected
            End Get
            Set(ByVal value As Boolean)
                m_Selected = value
                PaintArea()
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                PaintArea()
            End Set
        End Property

        ''' <summary>
        ''' Selected bands show LightBlue at opacity 0.2 when hidden and 0.3 when shown; unselected
        ''' hidden bands show Green at 0.2; an unselected visible band has a transparent fill at
        ''' full opacity, so only the objects over it show.
        ''' </summary>
        Private Sub PaintArea()
            If Selected Then
                If Visible = False Then
                    Me.Background = System.Windows.Media.Brushes.LightBlue
                    Me.Opacity = 0.2
                Else
                    Me.Background = System.Windows.Media.Brushes.LightBlue
                    Me.Opacity = 0.3
                End If
            Else
                If Visible = False Then
                    Me.Background = System.Windows.Media.Brushes.Green
                    Me.Opacity = 0.2
                Else
                    Me.Background = System.Windows.Media.Brushes.Transparent
                    Me.Opacity = 1.0
                End If
            End If
        End Sub

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Assigning Visible here already runs PaintArea with Selected still False. Width is copied
        ''' from the owner canvas once, at construction.
        ''' </summary>
        Public Sub New(ByVal DragCanvas As Canvas, ByVal OwnerCanvas As Canvas, ByVal AreaName As String, ByVal Visible As Boolean, ByVal Height As Integer)
            MyBase.New(DragCanvas, OwnerCanvas)
            Me.Name = AreaName
            Me.Visible = Visible
            Me.IsSelectable = False
            Me.TemplateLocked = False
            Me.Width = OwnerCanvas.Width
            Me.Height = Height

            m_DesignUIBaseLine = New DesignUIBaseLine(Me)
        End Sub

        ''' <summary>
        ''' Returns the smallest height that still reaches the top edge of every owned object, plus
        ''' 2. Example: band top 100, owned objects at tops 110 and 140 give positions 10 and 40, so
        ''' the result is 42. With no owned objects the result is 0; the parent must be a Canvas or
        ''' the cast fails.
        ''' </summary>
        Public Function MinimumHeight() As Short
            Dim retVal As Short = 0
            Dim LeftPosition As Integer = CType(Canvas.GetTop(Me), Integer)

            For Each oobject As UIElement In CType(Me.Parent, Canvas).Children
                If TypeOf oobject Is DesignUIDisplayObject Then
                    If CType(oobject, DesignUIDisplayObject).OwnerCanvas Is Me Then
                        Try
                            Dim Position As Integer = Canvas.GetTop(oobject) - LeftPosition
                            If Position + 2 > retVal Then
                                retVal = CType(Position + 2, Short)
                            End If
                        Catch ex As Exception
                            ' If reading or narrowing a position throws, the running result
                            ' becomes 10 and the scan goes on, so a later object lower than that
                            ' can still raise it.
                            retVal = 10
                        End Try
                    End If
                End If
            Next

            Return retVal
        End Function

        ''' <summary>
        ''' Like MinimumHeight but measures bottom edges with no margin: an object at position 10
        ''' with height 25 needs 35. There is no Try here, so a conversion failure reaches the
        ''' caller.
        ''' </summary>
        Public Function MinimumFitHeight() As Short
            Dim retVal As Short = 0
            Dim LeftPosition As Integer = CType(Canvas.GetTop(Me), Integer)

            For Each oobject As UIElement In CType(Me.Parent, Canvas).Children
                If TypeOf oobject Is DesignUIDisplayObject Then
                    If CType(oobject, DesignUIDisplayObject).OwnerCanvas Is Me Then
                        Dim Position As Integer = Canvas.GetTop(oobject) - LeftPosition
                        If Position + CType(oobject, DesignUIDisplayObject).Height > retVal Then
                            retVal = CType(Position + CType(oobject, DesignUIDisplayObject).Height, Short)
                        End If
                    End If
                End If
            Next

            Return retVal
        End Function


#End Region

    End Class

    ''' <summary>
    ''' Behaves like DesignUIArea; the only difference is that an unselected hidden sub-area is
    ''' filled Gray instead of Green.
    ''' </summary>
    Public Class DesignUISubArea
        Inherits DesignUIBase

        Dim m_DesignUIBaseLine As DesignUIBaseLine

#Region "Locals"
        Private m_Visible As Boolean
        Private m_Selected As Boolean
#End Region

#Region "Properties"

        Protected Friend Overrides Property Selected() As Boolean
            Get
                Return m_Selected
            End Get
            Set(ByVal value As Boolean)
                m_Selected = value
                PaintArea()
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                PaintArea()
            End Set
        End Property

        Private Sub PaintArea()
            If Selected Then
                If Visible = False Then
                    Me.Background = System.Windows.Media.Brushes.LightBlue
                    Me.Opacity = 0.2
                Else
                    Me.Background = System.Windows.Media.Brushes.LightBlue
                    Me.Opacity = 0.3
                End If
            Else
                If Visible = False Then
                    Me.Background = System.Windows.Media.Brushes.Gray
                    Me.Opacity = 0.2
                Else
                    Me.Background = System.Windows.Media.Brushes.Transparent
                    Me.Opacity = 1.0
                End If
            End If
        End Sub
#End Region

#Region "Constructors"
        Public Sub New(ByVal DragCanvas As Canvas, ByVal OwnerCanvas As Canvas, ByVal SubAreaName As String, ByVal Visible As Boolean, ByVal Height As Integer)
            MyBase.New(DragCanvas, OwnerCanvas)
            Me.Name = SubAreaName
            Me.Visible = Visible
            Me.IsSelectable = False
            Me.TemplateLocked = False
            Me.Width = OwnerCanvas.Width
            Me.Height = Height

            m_DesignUIBaseLine = New DesignUIBaseLine(Me)
        End Sub

        ''' <summary>
        ''' Same scan as DesignUIArea.MinimumHeight: top edges of owned objects plus 2, falling back
        ''' to 10 when a position cannot be computed.
        ''' </summary>
        Public Function MinimumHeight() As Short
            Dim retVal As Short = 0
            Dim LeftPosition As Integer = CType(Canvas.GetTop(Me), Integer)

            For Each oobject As UIElement In CType(Me.Parent, Canvas).Children
                If TypeOf oobject Is DesignUIDisplayObject Then
                    If CType(oobject, DesignUIDisplayObject).OwnerCanvas Is Me Then
                        Try
                            Dim Position As Integer = Canvas.GetTop(oobject) - LeftPosition
                            If Position + 2 > retVal Then
                                retVal = CType(Position + 2, Short)
                            End If
                        Catch ex As Exception
                            retVal = 10
                        End Try
                    End If
                End If
            Next

            Return retVal
        End Function

        ''' <summary>
        ''' Same scan as DesignUIArea.MinimumFitHeight: furthest bottom edge of owned objects, with
        ''' no exception handling.
        ''' </summary>
        Public Function MinimumFitHeight() As Short
            Dim retVal As Short = 0
            Dim LeftPosition As Integer = CType(Canvas.GetTop(Me), Integer)

            For Each oobject As UIElement In CType(Me.Parent, Canvas).Children
                If TypeOf oobject Is DesignUIDisplayObject Then
                    If CType(oobject, DesignUIDisplayObject).OwnerCanvas Is Me Then
                        Dim Position As Integer = Canvas.GetTop(oobject) - LeftPosition
                        If Position + CType(oobject, DesignUIDisplayObject).Height > retVal Then
                            retVal = CType(Position + CType(oobject, DesignUIDisplayObject).Height, Short)
                        End If
                    End If
                End If
            Next

            Return retVal
        End Function
#End Region

    End Class

End Namespace
