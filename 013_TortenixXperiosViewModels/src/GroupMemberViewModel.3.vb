#Region "Imports"

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

#End Region

Partial Public Class GroupMemberViewModel

End Class
