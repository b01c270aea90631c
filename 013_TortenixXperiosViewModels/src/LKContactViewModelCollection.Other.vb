Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class LKContactViewModelCollection
                Case CommunicationsViewModel.CommunicationModeEnum.Mailshots
                    lst = lst.Where(Function(x) x.Individual = True).OrderBy(Function(x) x.SortName)

End Class
