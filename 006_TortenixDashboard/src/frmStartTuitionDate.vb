' Lets the user pick a pupil's tuition start date: either a date chosen in the date picker, or the
' start date of one of the activity plan's provisions. Display adds one radio button for each
' provision whose start date falls between FromDate and ToDate inclusive. It then shows the form
' modally and writes the chosen date into the ByRef StartDate. Each provision's date is kept in
' its button's Tag and read back after the dialog closes.
Imports Tortenix.DataObject.Models

Public Class frmStartTuitionDate
    Inherits Tortenix.CoreV4.frmBase

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "StartTuitionDate"
    End Sub

    Public Function Display(ByVal PupilInfo As String, ByVal FromDate As Date, ByVal ToDate As Date, ByRef StartDate As Date, ByVal tblActivityPlan As tblActivityPlan) As System.Windows.Forms.DialogResult
        Me.lblPupilInfo.Text = PupilInfo

        ' Buttons stack 30 pixels apart below the specified-date option, so with its Top at 100
        ' the first provision lands at 130 and the next at 160.
        Dim PrevTop As Integer = rdoSpecifiedDate.Top
        ' Ordering by start date lists the provisions chronologically from top to bottom.
        For Each tblProvision As tblProvision In tblActivityPlan.tblProvisions.OrderBy(Function(O) O.StartDate)
            If tblProvision.StartDate >= FromDate AndAlso tblProvision.StartDate <= ToDate Then
                PrevTop += 30
                Dim rdoRadioButton As New RadioButton
                rdoRadioButton.Checked = False
                rdoRadioButton.Text = "Start of " & tblProvision.ProvisionDsc & " (" & FormatDateTime(tblProvision.StartDate, DateFormat.GeneralDate) & ")"
                Me.Controls.Add(rdoRadioButton)
                rdoRadioButton.Top = PrevTop
                rdoRadioButton.Left = rdoSpecifiedDate.Left
                rdoRadioButton.Tag = tblProvision.StartDate
                rdoRadioButton.AutoSize = True
                InboxControlStyler1.SetStyleSettings(rdoRadioButton, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
                rdoRadioButton.UseVisualStyleBackColor = True
            End If
        Next
        dtpStartDate.Value = Now.Date
        Me.ShowDialog()

        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If rdoSpecifiedDate.Checked Then
                StartDate = CDate(dtpStartDate.Value)
            Else
                ' Only a checked button writes StartDate, so if the dialog returns OK with none
                ' checked, StartDate keeps the caller's value.
                For Each objControl As Windows.Forms.Control In Me.Controls
                    If TypeOf objControl Is Windows.Forms.RadioButton Then
                        If CType(objControl, Windows.Forms.RadioButton).Checked Then
                            StartDate = CDate(objControl.Tag)
                        End If
                    End If
                Next
            End If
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
