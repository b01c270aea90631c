Imports Tortenix.Xperios.Core
Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class DateRangeConverter.
''' Implements IValueConverter
''' </summary>
Public Class DateRangeConverter
    Implements IValueConverter
    ''' <summary>
    ''' Takes a value and converts to a daterange
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns></returns>
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A null value gives a new, empty Infragistics.DateRange rather than Nothing.
        Dim convertedValue As New Infragistics.DateRange
        If value IsNot Nothing Then
            ' The value must be the core DateRange or CType throws. Start comes from
            ' StartDateRange and End from EndDateTime, because the property names differ between
            ' the two types.
            Dim incomingDateRange As DateRange = CType(value, DateRange)
            convertedValue = New Infragistics.DateRange With {
                .Start = incomingDateRange.StartDateRange,
                .[End] = incomingDateRange.EndDateTime
            }
        End If
        Return convertedValue
    End Function

    ''' <summary>
    ''' Converts the back.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns></returns>
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' A null value sends Nothing back to the source.
        Dim convertedValue As DateRange = Nothing
        If value IsNot Nothing Then
            Dim incomingDateRange As Infragistics.DateRange = CType(value, Infragistics.DateRange)
            ' This mapping mirrors Convert, so a round trip keeps both ends of the range.
            convertedValue = New DateRange With {
                .StartDateRange = incomingDateRange.Start,
                .EndDateTime = incomingDateRange.[End]
            }
        End If
        Return convertedValue
    End Function
End Class
