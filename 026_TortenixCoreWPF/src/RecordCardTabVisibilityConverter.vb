' Decides whether a record card tab shows by asking the view model in the second binding value
' about the tab given by the converter parameter.
Imports System.Globalization
Imports System.Windows.Data
Imports Tortenix.Core.ViewModels

Public Class RecordCardTabVisibilityConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' A wrong value count, a missing view model and any exception from the view model all give
        ' False.
        If values.Count <> 2 Then : Return False : End If

        Try
            Dim svm As IRecordCardBaseViewModel = values(1)
            If svm IsNot Nothing AndAlso svm.GetTabVisible(parameter) = True Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
