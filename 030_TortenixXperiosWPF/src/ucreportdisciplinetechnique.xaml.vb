Partial Public Class ucReportDisciplineTechnique
    Inherits UserControlBaseView
End Class
