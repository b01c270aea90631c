Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
            ' Records which ID the cached record was loaded for, next to the loaded flag.
            Me.zz_LKID_ProgressedFrom_GroupMemberLK = Me.ProgressedFrom

End Class
