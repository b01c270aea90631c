Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Shapes

''' <summary>
''' The floating preview that follows the mouse while WindowBase drags an item: a picture of the
''' dragged element, or the text given (such as "Moving 3 items"), drawn at LeftOffset/TopOffset over
''' the adorned drag scope with the given opacity.
''' </summary>
Public Class DragAdorner
    Inherits Adorner

    Private ReadOnly m_Child As UIElement
    Private m_LeftOffset As Double
    Private m_TopOffset As Double

    Public Sub New(ByVal adornedElement As UIElement, ByVal dragContent As Object, ByVal opacity As Double)
        MyBase.New(adornedElement)
        IsHitTestVisible = False
        Dim element = TryCast(dragContent, FrameworkElement)
        If element IsNot Nothing Then
            m_Child = New Rectangle With {
                .Width = element.ActualWidth,
                .Height = element.ActualHeight,
                .Fill = New VisualBrush(element),
                .Opacity = opacity}
        Else
            m_Child = New Border With {
                .Background = SystemColors.InfoBrush,
                .BorderBrush = SystemColors.ActiveBorderBrush,
                .BorderThickness = New Thickness(1),
                .Padding = New Thickness(4, 2, 4, 2),
                .Opacity = opacity,
                .Child = New TextBlock With {.Text = If(dragContent Is Nothing, "", dragContent.ToString())}}
        End If
        AddVisualChild(m_Child)
    End Sub

    Public Property LeftOffset As Double
        Get
            Return m_LeftOffset
        End Get
        Set(value As Double)
            m_LeftOffset = value
            UpdatePosition()
        End Set
    End Property

    Public Property TopOffset As Double
        Get
            Return m_TopOffset
        End Get
        Set(value As Double)
            m_TopOffset = value
            UpdatePosition()
        End Set
    End Property

    Private Sub UpdatePosition()
        Dim layer = TryCast(Parent, AdornerLayer)
        If layer IsNot Nothing Then layer.Update(AdornedElement)
    End Sub

    Protected Overrides ReadOnly Property VisualChildrenCount As Integer
        Get
            Return 1
        End Get
    End Property

    Protected Overrides Function GetVisualChild(ByVal index As Integer) As Visual
        Return m_Child
    End Function

    Protected Overrides Function MeasureOverride(ByVal constraint As Size) As Size
        m_Child.Measure(constraint)
        Return m_Child.DesiredSize
    End Function

    Protected Overrides Function ArrangeOverride(ByVal finalSize As Size) As Size
        m_Child.Arrange(New Rect(m_Child.DesiredSize))
        Return finalSize
    End Function

    Public Overrides Function GetDesiredTransform(ByVal transform As GeneralTransform) As GeneralTransform
        Dim result As New GeneralTransformGroup()
        result.Children.Add(MyBase.GetDesiredTransform(transform))
        result.Children.Add(New TranslateTransform(m_LeftOffset, m_TopOffset))
        Return result
    End Function

End Class
