Partial Class frmPupilApplication
    Inherits frmInputBase

    Protected Friend WithEvents frmActivityPlan As frmActivityPlan
End Class
