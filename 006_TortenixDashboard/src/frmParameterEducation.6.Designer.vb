Partial Class frmParameterEducation
    Inherits frmSingleBase

End Class
