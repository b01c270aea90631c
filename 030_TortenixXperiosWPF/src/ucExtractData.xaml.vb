Imports System.Printing
Imports Infragistics.Documents.Excel
Imports Infragistics.Windows.DataPresenter.ExcelExporter
Imports Microsoft.VisualBasic
Imports Tortenix.Xperios.Client.Services
Imports Tortenix.Xperios.Core.Queries
Imports Infragistics.Controls.Grids
Imports Infragistics.Controls.Grids.Primitives
Imports Infragistics.Windows.Controls
Partial Public Class ucExtractData
    Inherits UserControlBaseView
End Class
