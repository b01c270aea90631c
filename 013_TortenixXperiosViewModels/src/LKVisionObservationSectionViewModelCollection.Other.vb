Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKVisionObservationSectionViewModelCollection
      Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ID = ObjectId).FirstOrDefault)

End Class
