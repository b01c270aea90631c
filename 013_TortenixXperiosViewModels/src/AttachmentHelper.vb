''' <summary>
''' Reports made from a list's rows for a command.
''' </summary>
Public Module AttachmentHelper

    ''' <summary>
    ''' The list's rows exported to a spreadsheet (the program's Excel manager), with the reply
    ''' to the command in Response.
    ''' </summary>
    Public Function SetReport(ViewModel As IExcelViewModel, CommandParameter As CommandParameterModel, ByRef Response As String) As Boolean
        Tortenix.Core.ViewModels.BaseViewModel.ExportGridToExcel(ViewModel)
        Response = ViewModelResources.CommandSuccess
        Return True
    End Function

End Module
