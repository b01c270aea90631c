''' <summary>
''' Modal trial prompt: Display blocks until closed, Continue just closes it, and Register runs the
''' authentication dialog before closing.
''' </summary>
Public Class frmTrial

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightTrial"
    End Sub

    Public Sub Display(ByVal Days As Integer)
        Me.ShowDialog()

    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.Close()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Dim fdiag As New frmAuthentication
        fdiag.ShowDialog()

        ' ShowDialog blocks, so this form closes only after the authentication dialog has been
        ' dismissed.
        Me.Close()

    End Sub
End Class
