Imports System.Windows

''' <summary>
''' Each function only computes the change to apply; the window is left as it is.
''' </summary>
Module WindowStyleExtension

    ''' <summary>
    ''' Applis a change to window Width in a safe way for the specified MaxWidth and MinWidth
    ''' </summary>
    ''' <param name="positive">true if the change is an increase in value, false if the change is a change in width</param>
    Public Function SafeWidthChange(window As System.Windows.Window, change As Double, Optional positive As Boolean = True) As Double

        ' When positive is False the change is subtracted, so callers pass a positive magnitude
        ' either way.
        Dim NewVal As Double = If(positive, window.Width + change, window.Width - change)

        ' Reaching a limit exactly also rejects the change. Width 500, MinWidth 400, MaxWidth 800:
        ' +100 returns 100, +300 gives 800 and returns 0.
        If NewVal <= window.MinWidth Then

            Return 0

        ElseIf NewVal >= window.MaxWidth Then
            Return 0

        ElseIf NewVal < 0 Then
            Return 0
        Else
            ' A NaN Width fails every comparison and lands here.
            Return change

        End If

    End Function

    ''' <summary>
    ''' Applis a change to window Height in a safe way for the specified MaxHeight and MinHeight
    ''' </summary>
    ''' <param name="positive">true if the change is an increase in value, false if the change is a change in width</param>
    Public Function SafeHeightChange(window As System.Windows.Window, change As Double, Optional positive As Boolean = True) As Double

        Dim NewVal As Double = If(positive, window.Height + change, window.Height - change)

        If NewVal <= window.MinHeight Then

            Return 0

        ElseIf NewVal >= window.MaxHeight Then
                Return 0

        ElseIf NewVal < 0 Then
                Return 0
            Else
                Return change

            End If

        End Function

End Module
