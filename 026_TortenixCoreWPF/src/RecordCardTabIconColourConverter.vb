' Turns a record card view model into the brush for a tab icon, with the converter parameter
' picking the tab and grey as the fallback.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media
Imports Tortenix.Core.ViewModels

Public Class RecordCardTabIconColourConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Only the second binding value is read; the first just counts towards the required two.
        ' Any other count returns False, not a brush.
        If values.Count <> 2 Then : Return False : End If

        Try
            ' A value that is not an IRecordCardBaseViewModel makes this assignment throw, and the
            ' Catch turns that into the grey brush.
            Dim svm As IRecordCardBaseViewModel = values(1)
            If svm Is Nothing Then
                Dim dr As Brush = ResourceHelper.GetStdColourBrush(TortenixCoreEnums.StandardColoursEnum.Grey)
                Return dr
            End If
            Dim dr2 As Brush = ResourceHelper.GetStdColourBrush(svm.GetTabIconColour(parameter))
            Return dr2
        Catch ex As Exception
            Return ResourceHelper.GetStdColourBrush(TortenixCoreEnums.StandardColoursEnum.Grey)
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
