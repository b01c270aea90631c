' Exposes the linked activity rate's Archive flag as a read-only Boolean editor property.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' In a Boolean property, Nothing becomes False, so design mode or a missing lookup
            ' reads as not archived.
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.Archive
        End Get
    End Property
End Class
