Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

#Region "Private Procedures - Activity History"


#End Region

#Region "Private Procedures - Withdrawal Activity"

#End Region

#Region "Private Procedures - Transfer Activity"

#End Region

End Class
