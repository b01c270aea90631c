Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

' Lines of another version moved out of HireViewModel.9.3.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim HireProxy As New HireProxy
        ' ItemModel is passed to the proxy as IHireModel.
        Dim EditModel As IHireModel = ItemModel
        Return Await HireProxy.SaveHireAsync(EditModel)
    End Function

    ''' <summary>
    ''' The caller supplies the proxy, so several lookup updates can share one HireProxy.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(HireProxy As HireProxy) As Task
        Dim EditModel As IHireModel = ItemModel
        Await HireProxy.UpdateHireLK(EditModel)
    End Function

End Class
