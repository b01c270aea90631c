Imports Infragistics.Documents.Excel
Imports Infragistics.Windows.DataPresenter.ExcelExporter
Partial Public Class ucTeacher
    Inherits UserControlBaseView

End Class
