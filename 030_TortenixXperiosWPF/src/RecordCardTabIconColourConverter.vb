Imports System.Globalization
Imports System.Windows.Data
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

''' <summary>
''' Given a view model will look at the tab definitions to establish what colour (if and) the icon should be
''' </summary>
Public Class RecordCardTabIconColourConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' See if the tabs use a namespace of same name as tab and work out the icons colour
    ''' </summary>
    ''' <param name="values"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function Convert(ByVal values() As Object, ByVal targetType As Type,
            ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' A value count other than two returns False rather than a brush.
        If values.Count() <> 2 Then Return False
        Try
            ' values(1) is the record card. values(0) is never read and only needs to be present.
            Dim rc As IRecordCardBaseViewModel = CType(values(1), IRecordCardBaseViewModel)
            ' A null record card gets the default colour.
            If rc Is Nothing Then Return ResourceHelper.GetStdColourBrush(StandardColoursEnum.Default)
            ' The converter parameter is handed to GetTabIconColour unchanged. Any failure,
            ' including a wrong type in values(1), falls through to the default colour.
            Return ResourceHelper.GetStdColourBrush(rc.GetTabIconColour(parameter))
        Catch ex As Exception
            'ignore errors and return the defualt colour
            Return ResourceHelper.GetStdColourBrush(StandardColoursEnum.Default)
        End Try
    End Function

    ''' <summary>
    ''' Not implemented
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetTypes"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type,
            ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
