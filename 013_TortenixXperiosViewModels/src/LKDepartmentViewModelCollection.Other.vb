Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKDepartmentViewModelCollection
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(z) z.LKDepartmentModel.ID = XperiosApp.Department).FirstOrDefault)

End Class
