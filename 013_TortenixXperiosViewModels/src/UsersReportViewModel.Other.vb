Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UsersReportViewModel
            ' Only unsaved records, whose ID is still empty, can show extra info. A saved record
            ' always returns False here.
            If Me.ID = Guid.Empty Then
            End If

End Class
