' Lets an ItemsPerPage value attached to an Infragistics carousel list box choose the skew and
' scaling effect stops the carousel uses. The change callback builds fresh stop collections for
' the new value and replaces the carousel's existing ones. Every change, including one to a value
' that yields no stops, therefore discards the previous effects.
Imports System.Windows

Public Class XmlCarouselExtension

#Region "Items Per Page"
    ''' <summary>
    ''' The default is 5, but the callback runs only when the value changes, so a carousel that
    ''' never sets the property gets no stops from here.
    ''' </summary>
    Public Shared ReadOnly ItemsPerPageProperty As _
       DependencyProperty = DependencyProperty.RegisterAttached(
          "ItemsPerPage", GetType(Integer),
          GetType(XmlCarouselExtension),
          New PropertyMetadata(5, AddressOf ItemsPerPageChanged))

    Public Shared Function GetItemsPerPage(ByVal o As DependencyObject) As Integer
        Return CType(o.GetValue(ItemsPerPageProperty), Integer)
    End Function
    Public Shared Sub SetItemsPerPage(ByVal o As DependencyObject, ByVal value As Integer)
        o.SetValue(ItemsPerPageProperty, value)
    End Sub

    Private Shared Sub ItemsPerPageChanged(ByVal d As DependencyObject,
             ByVal e As DependencyPropertyChangedEventArgs)
        ' This is an implicit cast, so attaching the property to any other element type throws
        ' InvalidCastException.
        Dim carousel As Infragistics.Windows.Controls.XamCarouselListBox = d
        Dim skewAngleStops = New Infragistics.Windows.Controls.SkewAngleYEffectStopCollection
        Dim scalingStops = New Infragistics.Windows.Controls.ScalingEffectStopCollection

        ' Odd values above 1, such as 3 or 5, get a symmetric layout: items left of centre skew to
        ' -20, the centre item is flat and full size, items on the right skew to 20, and scale
        ' falls to 0.3 at both ends. A value of 1 leaves both collections empty. For negative odd
        ' values VB's Mod returns -1, so they also end with no stops.
        If e.NewValue Mod 2 = 1 Then
            If Not e.NewValue = 1 Then
                skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.15, .Value = -20})
                skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.45, .Value = -20})
                skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.5, .Value = 0})
                skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.55, .Value = 20})
                skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.85, .Value = 20})

                scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.0, .Value = 0.3})
                scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.4, .Value = 0.7})
                scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.5, .Value = 1.0})
                scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.6, .Value = 0.7})
                scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 1.0, .Value = 0.3})
            End If

        ElseIf e.NewValue = 2 Then
            ' With 2 items only the left edge is skewed: from offset 0.45 onward the skew is 0,
            ' and scaling climbs to 1.0 at 0.5 and stays there to the right end.
            skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.15, .Value = -20})
            skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.45, .Value = 0})
            skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.5, .Value = 0})
            skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.55, .Value = 0})
            skewAngleStops.Add(New Infragistics.Windows.Controls.SkewAngleYEffectStop With {.Offset = 0.85, .Value = 0})

            scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.0, .Value = 0.3})
            scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.4, .Value = 0.7})
            scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.5, .Value = 1.0})
            scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 0.6, .Value = 1.0})
            scalingStops.Add(New Infragistics.Windows.Controls.ScalingEffectStop With {.Offset = 1.0, .Value = 1.0})
        End If
        ' Zero, and even values other than 2, reach this point with empty collections.
        carousel.ViewSettings.SkewAngleYEffectStops = skewAngleStops
        carousel.ViewSettings.ScalingEffectStops = scalingStops
    End Sub
#End Region

End Class
