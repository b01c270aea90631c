' Adds an attached integer property, ItemsPerPage, for XamCarouselListBox; each change rebuilds
' the carousel's skew and scaling effect stops. The new value picks the stop set. Odd values above
' 1 get a mirror-image tilt and a shrink toward both ends. A value of 2 tilts only the leading
' side and keeps full size from the centre on. A value of 1 or any other even value gets empty
' collections.
Imports Infragistics.Windows.Controls
Imports System.Windows

Public Class XmlCarouselExtension
    ''' <summary>
    ''' The default is 5. WPF runs ItemsPerPageChanged only when the value actually changes, so an
    ''' element left at the default gets no stops from here.
    ''' </summary>
    Public Shared ReadOnly ItemsPerPageProperty As DependencyProperty = DependencyProperty.RegisterAttached("ItemsPerPage", GetType(Integer), GetType(XmlCarouselExtension), New PropertyMetadata(5, AddressOf ItemsPerPageChanged))

    Public Shared Function GetItemsPerPage(o As DependencyObject) As Integer
        Return CInt(o.GetValue(ItemsPerPageProperty))
    End Function

    Public Shared Sub SetItemsPerPage(o As DependencyObject, value As Integer)
        o.SetValue(ItemsPerPageProperty, value)
    End Sub

    Private Shared Sub ItemsPerPageChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' Implicit conversion: attaching the property to an element that is not a
        ' XamCarouselListBox throws at run time.
        Dim carousel As XamCarouselListBox = d

        Dim skewAngleYEffectStops As New SkewAngleYEffectStopCollection
        Dim scalingEffectStops As New ScalingEffectStopCollection

        ' e.NewValue is Object, so Mod here is late-bound. For 5, 5 Mod 2 = 1 takes this branch.
        ' For -3 the result is -1, so negative odd values skip it.
        If e.NewValue Mod 2 = 1 Then
            'Odd number
            If e.NewValue <> 1 Then
                'More Than 1 item visible

                skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.15, .Value = -20})
                ' Skew is -20 before the centre offset 0.5, 0 at it, and +20 after it, so items
                ' lean opposite ways on each side of the centre.
                skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.45, .Value = -20})
                skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.5, .Value = 0})
                skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.55, .Value = 20})
                skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.85, .Value = 20})

                ' Scale peaks at 1 at offset 0.5 and falls to 0.3 at both ends, matching the
                ' symmetric skew.
                scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0, .Value = 0.3})
                scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0.4, .Value = 0.7})
                scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0.5, .Value = 1})
                scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0.6, .Value = 0.7})
                scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 1, .Value = 0.3})


            End If
        ElseIf e.NewValue = 2 Then

            ' Only the first stop tilts; from offset 0.45 onward, skew is 0.
            skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.15, .Value = -20})
            skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.45, .Value = 0})
            skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.5, .Value = 0})
            skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.55, .Value = 0})
            skewAngleYEffectStops.Add(New SkewAngleYEffectStop With {.Offset = 0.85, .Value = 0})

            ' Scale reaches 1 at 0.5 and stays at 1 to the end.
            scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0, .Value = 0.3})
            scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0.4, .Value = 0.7})
            scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0.5, .Value = 1})
            scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 0.6, .Value = 1})
            scalingEffectStops.Add(New ScalingEffectStop With {.Offset = 1, .Value = 1})

        End If

        ' New collections replace whatever stops the carousel had, so the empty sets for 1 and for
        ' other even values clear the earlier stops.
        carousel.ViewSettings.SkewAngleYEffectStops = skewAngleYEffectStops
        carousel.ViewSettings.ScalingEffectStops = scalingEffectStops


    End Sub

End Class
