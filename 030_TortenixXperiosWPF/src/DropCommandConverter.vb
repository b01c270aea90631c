Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports Tortenix.Xperios.ViewModels

''' <summary>
''' Used by the attahed behaviour when dealing with a drop file event
''' </summary>
Public Class DropCommandConverter
    Implements IValueConverter

    ''' <summary>
    ''' Process a file drop event eg convert the object to a stream ... in there are files then convert into a list of filenames
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Only DragEventArgs are handled. Any other value gives Nothing, so the command receives
        ' no payload.
        If TypeOf value Is DragEventArgs Then
            Dim droppedObjects As Object = CType(value, DragEventArgs).Data.GetData(DataFormats.FileDrop)
            ' A new list is built on every drop, so files from an earlier drop never carry over.
            Dim args As TortenixDropEventArgs = New TortenixDropEventArgs
            args.DroppedFiles = New List(Of String)
            ' FileDrop data is an array of path strings. Each path is added with CStr in the order
            ' the array holds them.
            If droppedObjects IsNot Nothing Then
                For Each item In droppedObjects
                    args.DroppedFiles.Add(CStr(item))
                Next
            End If
            Return args
        Else
            Return Nothing
        End If
    End Function

    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
