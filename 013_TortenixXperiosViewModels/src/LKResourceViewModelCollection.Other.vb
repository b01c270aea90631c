Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class LKResourceViewModelCollection
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(ResourceVM) ResourceVM.LKResourceModel.ResourceID = CBAlias).FirstOrDefault)

End Class
