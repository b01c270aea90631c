' Sends this school's local changes to the sync store through the passed proxy. An added or
' modified item is copied into a new SchoolModel and sent as an update, a deleted one is sent as a
' delete by ID, and an unchanged one makes no call.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    Public Async Function UpdateLKDataAsync(SchoolProxy As SchoolProxy) As Task
        ' The added-or-modified check comes first, so an item flagged both ways is updated, not
        ' deleted.
        If Me.ItemModel.WasAddedOrModified Then
            Dim s As New SchoolModel With {
                .SchoolID = Me.SchoolID,
                .DFENumber = DfeNumber,
                .BillingMethod = BillingMethod,
                .Area = Area,
                .SchoolType = SchoolType,
                .Funding = Funding,
                .LocalAuthority = LocalAuthority,
                .Ward = Ward,
                .SchoolCategory = Me.SchoolCategory,
                .Prospectus = Me.Prospectus,
                .FinancialCode = Me.FinancialCode,
.LastSLANotification = Me.LastSLANotification,
.LastConfirmDiaryNotification = Me.LastConfirmDiaryNotification,
.Manager = Me.Manager
                   }
            s.Archive = Archive
            ' CByte raises an OverflowException for a numeric value outside 0 to 255.
            s.AlternativeTermBreak = CByte(AlternativeTermBreak)
            Await SchoolProxy.UpdateSchoolToSyncAsync(True, s)
        ElseIf Me.ItemModel.WasDeleted Then
            ' The delete needs only the ID.
            Await SchoolProxy.DeleteSchoolToSyncAsync(True, SchoolID)
        End If
    End Function

End Class
