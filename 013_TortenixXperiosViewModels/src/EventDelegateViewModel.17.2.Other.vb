Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System
Imports System.ComponentModel
Imports System.Data.Common
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModel
Imports System.Threading

Partial Public Class EventDelegateViewModel
            ' Changing is raised before the field is replaced and Changed after it, so
            ' listeners see the old value first and then the new one.
            RaiseEvent MVVMPropertyChanging("EventID_EventLK")

End Class
