Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolViewModel
        IncludeDependantsMask = IncludeDependantsMasks.ActivityParent

End Class
