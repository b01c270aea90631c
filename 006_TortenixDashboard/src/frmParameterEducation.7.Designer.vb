Partial Class frmParameterEducation
    Inherits Tortenix.Dashboard.frmSingleBase

End Class
