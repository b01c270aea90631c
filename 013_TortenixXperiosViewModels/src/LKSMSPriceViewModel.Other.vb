Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKSMSPriceViewModelCollection
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.LKSMSPriceModel Is Nothing OrElse x.LKSMSPriceModel.Unassigned = True).FirstOrDefault())

End Class
