Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKServiceTypeViewModelCollection
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategory.All).FirstOrDefault)

End Class
