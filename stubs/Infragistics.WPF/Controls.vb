' Stands in for Infragistics.Windows.Controls of the commercial WPF control library (XamCarouselListBox and its view
' settings' effect stops), which can't be had: a ListBox that holds the carousel's settings.

Namespace Infragistics.Windows.Controls

    ''' <summary>Base of the effect stops: a Value at an Offset (0 to 1) along the carousel's path.</summary>
    Public MustInherit Class EffectStop
        Inherits Freezable

        Public Shared ReadOnly OffsetProperty As DependencyProperty = DependencyProperty.Register(
            "Offset", GetType(Double), GetType(EffectStop), New PropertyMetadata(0.0))

        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register(
            "Value", GetType(Double), GetType(EffectStop), New PropertyMetadata(0.0))

        Public Property Offset As Double
            Get
                Return CDbl(GetValue(OffsetProperty))
            End Get
            Set(value As Double)
                SetValue(OffsetProperty, value)
            End Set
        End Property

        Public Property Value As Double
            Get
                Return CDbl(GetValue(ValueProperty))
            End Get
            Set(value As Double)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return DirectCast(Activator.CreateInstance(Me.GetType()), Freezable)
        End Function
    End Class

    Public Class EffectStopCollection(Of T As EffectStop)
        Inherits ObservableCollection(Of T)

        ''' <summary>The value at offset, read off the stops (sorted by offset) by straight-line steps between them.</summary>
        Public Function GetStopValueFromOffset(offset As Double) As Double
            Dim stops = Me.OrderBy(Function(s) s.Offset).ToList()
            If stops.Count = 0 Then Return Double.NaN
            If offset <= stops(0).Offset Then Return stops(0).Value
            For i = 1 To stops.Count - 1
                If offset <= stops(i).Offset Then
                    Dim a = stops(i - 1), b = stops(i)
                    If b.Offset = a.Offset Then Return b.Value
                    Return a.Value + (b.Value - a.Value) * (offset - a.Offset) / (b.Offset - a.Offset)
                End If
            Next
            Return stops(stops.Count - 1).Value
        End Function
    End Class

    Public Class SkewAngleYEffectStop
        Inherits EffectStop
    End Class

    Public Class SkewAngleYEffectStopCollection
        Inherits EffectStopCollection(Of SkewAngleYEffectStop)
    End Class

    Public Class ScalingEffectStop
        Inherits EffectStop
    End Class

    Public Class ScalingEffectStopCollection
        Inherits EffectStopCollection(Of ScalingEffectStop)
    End Class

    Public Class CarouselViewSettings
        Inherits DependencyObject

        Public Shared ReadOnly ItemsPerPageProperty As DependencyProperty = DependencyProperty.Register(
            "ItemsPerPage", GetType(Integer), GetType(CarouselViewSettings), New PropertyMetadata(5))

        Public Property ItemsPerPage As Integer
            Get
                Return CInt(GetValue(ItemsPerPageProperty))
            End Get
            Set(value As Integer)
                SetValue(ItemsPerPageProperty, value)
            End Set
        End Property

        Public Property SkewAngleYEffectStops As SkewAngleYEffectStopCollection = New SkewAngleYEffectStopCollection()
        Public Property ScalingEffectStops As ScalingEffectStopCollection = New ScalingEffectStopCollection()
    End Class

    Public Class XamCarouselListBox
        Inherits ListBox

        Public Shared ReadOnly ViewSettingsProperty As DependencyProperty = DependencyProperty.Register(
            "ViewSettings", GetType(CarouselViewSettings), GetType(XamCarouselListBox), New PropertyMetadata(Nothing))

        Public Sub New()
            ViewSettings = New CarouselViewSettings()
        End Sub

        Public Property ViewSettings As CarouselViewSettings
            Get
                Return DirectCast(GetValue(ViewSettingsProperty), CarouselViewSettings)
            End Get
            Set(value As CarouselViewSettings)
                SetValue(ViewSettingsProperty, value)
            End Set
        End Property
    End Class

End Namespace
