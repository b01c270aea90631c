Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows
Imports Tortenix.Xperios.ViewModels

''' <summary>
''' Class IsCheckedVisibilityConverter
''' Implements the <see cref="IMultiValueConverter" />
''' </summary>
Public Class IsCheckedVisibilityConverter
    Implements IMultiValueConverter
    ''' <summary>
    ''' Converts the specified values.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object.</returns>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Try
            ' Exactly two values are expected. Any other count shows the element.
            If values.Count <> 2 Then
                Return Visibility.Visible
            End If
            ' In design mode, or when the second value is null, the element always shows.
            If Bootstrapper.IsDesignMode = True Or values(1) Is Nothing Then
                Return Visibility.Visible
            ElseIf TypeOf values(1) Is Boolean AndAlso CBool(values(1)) = True Then
                ' When the second value is True, the first value decides. An unresolved binding
                ' (UnsetValue) counts as visible.
                If values(0) Is DependencyProperty.UnsetValue OrElse CBool(values(0)) = True Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            Else
                ' A second value that is False or not a Boolean collapses the element.
                Return Visibility.Collapsed
            End If
        Catch ex As Exception
            ' Any conversion error shows the element rather than hiding it.
            Return Visibility.Visible
        End Try
    End Function

    ''' <summary>
    ''' Converts back.
    ''' </summary>
    ''' <param name="value">The values.</param>
    ''' <param name="targetTypes">The target types.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object[].</returns>
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
