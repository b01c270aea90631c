Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class LKIssueViewModelCollection
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(l) l.ID = Settings.DefaultSQLGuid).FirstOrDefault)

End Class
