Imports Tortenix.Xperios.DataProxy

Partial Public Class VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection
    ' The page number is reset before the reply is checked, so it is zero even after a failed
    ' load.
    ViewModel.ServerContext.LastRequestPageNo = 0


End Class
