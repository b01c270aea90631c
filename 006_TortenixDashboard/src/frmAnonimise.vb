' Lets the user anonymise the data behind the current connection, running the work on a background
' worker while a busy indicator is shown. StartProcess asks for confirmation, starts the indicator
' and launches the worker. DoWork calls the data proxy, and the completion handler stops the
' indicator and reports the outcome.
Imports Tortenix.CoreV4

Public Class frmAnonimise
    Inherits frmProcessBase
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Anonynise"
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub
    ''' <summary>
    ''' Returns False only when the user declines; if starting throws, the error is shown and True
    ''' is still returned.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean
        Try
            If Not CoreFunctions.Question("Do you really want to Anonimise your data", "Check Anonimise Data") Then Return False
            StartCircle()
            bwProcess.RunWorkerAsync()
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Anonymise Data")
        End Try
        Return True
    End Function

    Private Sub bwProcess_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwProcess.DoWork
        Try
            e.Result = DataProxyFunctions.AnonyniseData(Common.ConnectionKey)
        Catch ex As Exception
            ' The exception is stored as the result rather than rethrown, so the completion
            ' handler can tell failure from success by its type.
            e.Result = ex
        End Try
    End Sub
    Private Sub bwProcess_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwProcess.ProgressChanged

    End Sub
    Private Sub bwProcess_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProcess.RunWorkerCompleted
        Call StopCircle()
        If TypeOf (e.Result) Is Exception Then
            CoreFunctions.ShowErrorMessage(CType(e.Result, Exception).Message, "Anonymise Data")
        Else
            ' On success the proxy's return value is appended to the completion message.
            CoreFunctions.ShowMessage("Process Completed " & e.Result, "Anonymise Data")
        End If
    End Sub
End Class
