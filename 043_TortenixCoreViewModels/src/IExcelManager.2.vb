Imports Tortenix.Xperios.Core

Partial Public Interface IExcelManager

    ''' <summary>
    ''' Rows come back as System.Data DataRow objects.
    ''' </summary>
    Function GetGridData(DataContext As IExcelViewModel) As List(Of DataRow)

End Interface
