' Stands in for the data presenter's Excel exporter of the commercial WPF control library
' (Infragistics.Windows.DataPresenter.ExcelExporter), which can't be had. Export writes one worksheet: a row of the
' field labels, then one row per record of the grid with the value of each field read from the record's data item;
' each cell passes through CellExporting (which may change or cancel it), each record raises RecordExported, and
' ExportEnded follows the saved file.
Imports Infragistics.Documents.Excel

Namespace Infragistics.Windows.DataPresenter

    Partial Public Class Field
        ''' <summary>The type of the item property the field shows; the exporter fills it in where it is not set.</summary>
        Public Property DataType As Type
    End Class

End Namespace

Namespace Infragistics.Windows.DataPresenter.ExcelExporter

    Public Class DataPresenterExcelExporter

        Public Event CellExporting As EventHandler(Of CellExportingEventArgs)
        Public Event RecordExported As EventHandler(Of RecordExportedEventArgs)
        Public Event ExportEnded As EventHandler(Of ExportEndedEventArgs)

        Public Sub Export(dataPresenter As DataPresenterBase, fileName As String, workbookFormat As WorkbookFormat)
            If dataPresenter Is Nothing Then Throw New ArgumentNullException(NameOf(dataPresenter))

            Dim book As New Workbook(workbookFormat)
            Dim sheet = book.Worksheets.Add("Sheet1")
            Dim records = dataPresenter.Records.OfType(Of DataRecord)().ToList()
            Dim fields = GetFields(dataPresenter, records)

            For col = 0 To fields.Count - 1
                sheet.Rows(0).Cells(col).Value = If(fields(col).Label, fields(col).Name)
            Next

            Dim rowIndex = 1
            For Each record In records
                For col = 0 To fields.Count - 1
                    Dim field = fields(col)
                    Dim prop = If(record.DataItem Is Nothing OrElse String.IsNullOrEmpty(field.Name), Nothing, record.DataItem.GetType().GetProperty(field.Name))
                    If prop IsNot Nothing AndAlso field.DataType Is Nothing Then field.DataType = prop.PropertyType
                    Dim args As New CellExportingEventArgs(field, record, If(prop Is Nothing, Nothing, prop.GetValue(record.DataItem, Nothing)))
                    RaiseEvent CellExporting(Me, args)
                    If Not args.Cancel Then sheet.Rows(rowIndex).Cells(col).Value = args.Value
                Next
                RaiseEvent RecordExported(Me, New RecordExportedEventArgs(record))
                rowIndex += 1
            Next

            book.Save(fileName)
            RaiseEvent ExportEnded(Me, New ExportEndedEventArgs(book))
        End Sub

        ''' <summary>The visible fields of the default field layout, else one field per public property of the first item.</summary>
        Private Shared Function GetFields(dataPresenter As DataPresenterBase, records As List(Of DataRecord)) As List(Of Field)
            Dim layout = If(dataPresenter.FieldLayouts.FirstOrDefault(Function(l) l.IsDefault), dataPresenter.FieldLayouts.FirstOrDefault())
            If layout IsNot Nothing AndAlso layout.Fields.Count > 0 Then
                Return layout.Fields.Where(Function(f) f.Visibility = Visibility.Visible).ToList()
            End If

            Dim firstItem = records.Select(Function(r) r.DataItem).FirstOrDefault(Function(i) i IsNot Nothing)
            If firstItem Is Nothing Then Return New List(Of Field)()
            Return firstItem.GetType().GetProperties().Where(Function(p) p.GetIndexParameters().Length = 0).
                Select(Function(p) New Field With {.Name = p.Name, .Label = p.Name, .DataType = p.PropertyType}).ToList()
        End Function

    End Class

    Public Class CellExportingEventArgs
        Inherits EventArgs

        Public Sub New(field As Field, record As DataRecord, value As Object)
            Me.Field = field
            Me.Record = record
            Me.Value = value
        End Sub

        Public ReadOnly Property Field As Field
        Public ReadOnly Property Record As DataRecord
        ''' <summary>The value written to the cell; a handler may replace it.</summary>
        Public Property Value As Object
        ''' <summary>Set to leave the cell empty.</summary>
        Public Property Cancel As Boolean
    End Class

    Public Class RecordExportedEventArgs
        Inherits EventArgs

        Public Sub New(record As DataRecord)
            Me.Record = record
        End Sub

        Public ReadOnly Property Record As DataRecord
    End Class

    Public Class ExportEndedEventArgs
        Inherits EventArgs

        Public Sub New(workbook As Workbook)
            Me.Workbook = workbook
        End Sub

        Public ReadOnly Property Workbook As Workbook
    End Class

End Namespace
