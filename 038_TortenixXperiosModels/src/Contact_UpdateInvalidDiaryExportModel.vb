' Carries a single count, RecordsUpdated, starting at 0, on Core.ListBaseModel.
Imports System.Runtime.Serialization

Public Class Contact_UpdateInvalidDiaryExportModel
    Inherits Core.ListBaseModel

    <DataMember()>
    Public Property RecordsUpdated As Integer = 0

End Class
