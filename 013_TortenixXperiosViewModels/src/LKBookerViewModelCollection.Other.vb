Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKBookerViewModelCollection
            Await Me.SetCurrentLKViewModelAsync((From i In Me.VMFilteredLK Where i.LKBookerModel.ID = XperiosViewModel.CurrentLKBookerModel.ID).FirstOrDefault)

End Class
