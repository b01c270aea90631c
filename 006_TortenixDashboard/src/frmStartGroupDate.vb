''' <summary>
''' Asks for a tuition start date: Display shows the pupil text, defaults the picker to today, shows
''' the form modally and, on OK, writes the chosen date into the caller's StartDate before returning
''' the dialog result.
''' </summary>
Public Class frmStartGroupDate
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "StartTuitionDate"
    End Sub

    Public Function Display(ByVal PupilInfo As String, ByRef StartDate As Date) As DialogResult
        Me.lblPupilInfo.Text = PupilInfo

        Dim ExistingBottom As Integer = rdoSpecifiedDate.Top

        ' Today's date is the default, so pressing OK without editing gives today rather than an
        ' earlier value.
        dtpStartDate.Value = Now.Date
        Me.ShowDialog()

        ' StartDate is written only on OK with a date entered; otherwise the caller's value
        ' is left as it was.
        If Me.DialogResult = DialogResult.OK AndAlso dtpStartDate.Value IsNot Nothing AndAlso Not IsDBNull(dtpStartDate.Value) Then
            StartDate = CDate(dtpStartDate.Value)
        End If

        Return Me.DialogResult

    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
