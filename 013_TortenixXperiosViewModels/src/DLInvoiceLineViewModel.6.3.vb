' Reports whether an invoice line's linked activity rate is archived, returning False whenever no
' rate can be read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel









































    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive() As Boolean
        Get
            ' In design mode the rate lookup is skipped entirely.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                ' A line without a linked rate counts as not archived instead of failing.
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.Archive
                End If
            End If
        End Get
    End Property



End Class
