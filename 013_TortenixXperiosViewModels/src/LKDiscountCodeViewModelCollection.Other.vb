Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class LKDiscountCodeViewModelCollection
                Await SetCurrentLKViewModelAsync(VMFilteredLK _
                    .Where(Function(x)
                        Return (x.ID = OptionalSelectedID OrElse x.LKDiscountCodeModel.DiscountCode = OptionalSelectedName)
                    End Function).FirstOrDefault)

End Class
