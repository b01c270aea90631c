' Finds booking lines whose models were added, modified or deleted, and returns either those
' models or a yes/no flag.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)

#Region "Public Methods"

    Public Function GetChangedModels() As List(Of BookingLineModel)
        ' Keeps list order; returns an empty list when nothing changed.
        Return (From bi In Me.VmList Where bi.ItemModelBase.WasAddedOrModifiedOrDeleted Select bi.ItemModel).ToList()
    End Function

    Public Function IsBookingLineDataChanged() As Boolean
        ' Lines without an ItemModelBase count as unchanged; an empty list gives False.
        Return Me.VmList.Any(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
    End Function

#End Region

End Class
