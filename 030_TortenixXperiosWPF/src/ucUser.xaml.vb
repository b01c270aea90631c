Imports Infragistics.Documents.Excel
Imports Infragistics.Windows.DataPresenter.ExcelExporter
Partial Public Class ucUser
    Inherits UserControlBaseView

End Class
