Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ToolbarCore
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ExamSessionViewModel
        ' The product list is requested only when srcResult reports success. Otherwise that reply
        ' is returned as it is.
        If srcResult.Success Then
            lcResult = Await RequestProductList()
        Else
        End If

End Class
