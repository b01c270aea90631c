Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class LKIssueKnownViewModelCollection
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = Client.Properties.SelectedKnownIssue).FirstOrDefault)

End Class
