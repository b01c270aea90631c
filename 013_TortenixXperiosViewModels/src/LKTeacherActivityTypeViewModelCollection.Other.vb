Imports System.Collections.ObjectModel
Imports System.Web
Imports Tortenix.Xperios.Client.Common
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKTeacherActivityTypeViewModelCollection
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = TeacherActivityTypeId).FirstOrDefault)

End Class
