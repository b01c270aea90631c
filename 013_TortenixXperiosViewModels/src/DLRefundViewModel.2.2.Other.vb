Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
    ''' <summary>
    ''' Saves the data to the database server
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim BOOutput As New BOOutput
    End Function

    Public Async Function UpdateLKDataAsync(ByVal DLRefundProxy As DLRefundProxy) As Task
        Dim TbDLRefundModel As New TbDLRefundModel
        Dim TbDLRefundLineModel As New TbDLRefundLineModel
    End Function

End Class
