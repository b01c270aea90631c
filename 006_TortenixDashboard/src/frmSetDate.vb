''' <summary>
''' Asks for an optional date: Display sets the caption, label and today's date, and ApplyChanges
''' puts the picked date, or Nothing if the box is unticked, in ResultDate, sets HasChanges and
''' closes the form.
''' </summary>
Public Class frmSetDate

    Public HasChanges As Boolean = False
    Public ResultDate As Date?

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Modified = True

    End Sub

    Public Sub Display(ByVal Title As String, ByVal DateLabel As String)
        Me.Text = Title
        chkDate.Text = DateLabel
        chkDate.Checked = True
        dtpDate.Value = Now.Date
    End Sub

    Public Overrides Sub ApplyChanges()

        If chkDate.Checked Then
            ResultDate = dtpDate.Value
        Else
            ResultDate = Nothing

        End If

        HasChanges = True

        Modified = False
        Me.Close()
    End Sub

    Private Sub chkProvided_CheckedChanged(sender As Object, e As EventArgs) Handles chkDate.CheckedChanged
        ' Unticking the box hides the picker, which matches ApplyChanges ignoring the picker's
        ' value in that case.
        dtpDate.Visible = chkDate.Checked

    End Sub
End Class
