' Loads an Excel workbook from a bound stream and returns Nothing when the value is not a stream
' or loading fails.
Imports System.Globalization
Imports System.Windows.Data

Public Class WorkbookFromStreamConverter
    Implements IValueConverter

    Private Function Convert(ByVal value As Object, ByVal targetType As Type,
                             ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Convert and ConvertBack are Private but still reachable through the IValueConverter
        ' interface that bindings call.
        If value IsNot Nothing And TypeOf value Is IO.Stream Then
            Try
                Return Infragistics.Documents.Excel.Workbook.Load(value)
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function

    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
