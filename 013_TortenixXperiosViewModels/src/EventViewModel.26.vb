Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Data
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.DataProxy.Viewer.Event

Partial Public Class EventViewModel

End Class 'EventViewModel
