''' <summary>
''' Rebuilds the teachers' activities from their schedules, adding to or replacing those they
''' have.
''' </summary>
Public Class frmUpdateTeacherActivities

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "UpdateTeacherActivities"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub frmUpdateTeacherActivities_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Replace activities? {0}", IIf(chkReplaceActivities.Checked, "Y", "N")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        setStatusText("Updating teacher activities...")
        Using db As New Teacher(CoreV4.Common.ConnectionKey)
            db.UpdateTeacherActivities(UpdateContext, chkReplaceActivities.Checked)
        End Using
        setStatusText("Process Complete")
        CoreV4.CoreFunctions.ShowMessage("Teacher activities updated", "Update Teacher Activities")
        Return True
    End Function

End Class
