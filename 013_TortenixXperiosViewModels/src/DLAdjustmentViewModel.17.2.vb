' Exposes the remission lookup's Archive flag as a read-only Boolean, returning False in design
' mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel

#Region "Remission - LKRemission"













    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            ' Design mode returns False before the remission lookup is ever read.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Remission_RemissionLK?.Archive
        End Get
    End Property

#End Region

End Class
