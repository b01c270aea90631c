Imports System.Globalization
Imports System.Windows.Data
Imports Tortenix.Xperios.ViewModels

''' <summary>
''' This converter will see if the tab provided is visible or not.
''' </summary>
Public Class RecordCardTabVisibilityConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Given the tab name and the record card will establish visibility
    ''' </summary>
    ''' <param name="values"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Fewer than two values gives False. Any extra values are ignored.
        If values Is Nothing OrElse values.Length < 2 Then
            Return False
        End If

        ' values(0) is never read. A second value that is not a record card gives False.
        Dim viewModel As IRecordCardBaseViewModel = TryCast(values(1), IRecordCardBaseViewModel)
        If viewModel Is Nothing Then
            Return False
        End If

        ' The parameter must be a String tab name. Anything else gives False.
        Dim tabName As String = TryCast(parameter, String)
        If tabName Is Nothing Then
            Return False
        End If

        ' The result is whatever GetTabVisible returns for that tab name.
        Return viewModel.GetTabVisible(tabName)
    End Function

    ''' <summary>
    ''' Not implemented
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetTypes"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
