' Configures the inherited base form solely by overriding its function-key hook.
Imports Tortenix.CoreV4
Imports Tortenix.Models

Partial Public Class frmParameterEducation
    Inherits Tortenix.Dashboard.frmSingleBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ParameterEducation"
    End Sub

End Class
