Imports Tortenix.CoreV4.CoreFunctions

''' <summary>
''' Shows one tip at a time from the product's tip file, skipping tips for other products and moving
''' the user's LastDisplayedTip as it goes.
''' </summary>
Public Class frmTipOfTheDay

    Private dsTips As DataSet = New DataSet

    Private Sub frmTipOfTheDay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'This function opens the applications specific
        'Tips Of The Day file and shows the the next tip in the sequence.

        Icon = CoreV4.StyleManager.Icon

        ' If the tip file cannot be read, the form closes before any tip is shown.
        Try
            dsTips.ReadXml(CoreV4.Common.PluginDefinition.GetTipOfTheDay)
        Catch ex As Exception
            Close()
            Return
        End Try

        Try
            ' Stepping forward from the stored position means reopening shows the tip after the
            ' last one seen.
            NextTip(1)
        Catch ex As Exception
            Close()
        End Try

    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TipOfTheDay"
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click

        'Show the previous tip - did you forget something?

        NextTip(-1)

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        'Show the next tip in the sequence.

        NextTip(1)

    End Sub

    Private Sub NextTip(ByVal Direction As Integer)

        'Show the next tip in the sequence - the last tip displayed is noted for each individual
        'and when they reopen the form this code will display the next tip in line. It works both
        'forward and backwards for forward and backwards browsing through the not yet seen Tips.

        'See if there is another tip in the list. This variable stays false while we find an unsuitable tip
        'to show (one for another product, for example).

        Dim [Continue] As Boolean = False
        Dim Skipped As Integer = 0

        'Get the next tip in the sequence

        Dim dtrTOD As DataRow = Nothing

        ' The loop ends when a row fits this product, every row has been skipped, or reading a row fails.
        Do Until [Continue] = True

            'Work out the next tip after the last one we saw

            CoreV4.Common.CurrenttblUser.LastDisplayedTip += Direction

            'Catch wraparound - if we get to the end or the beginning, then wrap around

            If Direction > 0 Then
                ' With 5 rows, moving forward from index 4 gives 5, which wraps to 0; moving back
                ' from 0 gives -1, which wraps to 4.
                If CoreV4.Common.CurrenttblUser.LastDisplayedTip >= dsTips.Tables(0).Rows.Count() Then
                    CoreV4.Common.CurrenttblUser.LastDisplayedTip = 0
                End If
            Else
                If CoreV4.Common.CurrenttblUser.LastDisplayedTip < 0 Then
                    CoreV4.Common.CurrenttblUser.LastDisplayedTip = dsTips.Tables(0).Rows.Count() - 1
                End If
            End If

            Try

                'Get the next tip in the list

                dtrTOD = dsTips.Tables(0).Rows(CoreV4.Common.CurrenttblUser.LastDisplayedTip)

                'Products column holds the products, divided by any of full stop, comma or semi colon, where the Tip of the Day applies

                If dtrTOD("Products") Is DBNull.Value OrElse ((CStr(dtrTOD("Products")).ToLower.IndexOf(CoreV4.Common.Product.ModuleName) >= 0) Or CStr(dtrTOD("Products")) = "") Then

                    'Product found, or no alternatives specified

                    txtTitle.Text = CStr(dtrTOD("Title"))
                    txtDescription.Text = CStr(dtrTOD("Description"))

                    [Continue] = True

                Else

                    'Different product - loop around again, unless every row has now been skipped

                    Skipped += 1
                    If Skipped >= dsTips.Tables(0).Rows.Count() Then Exit Do

                End If

            Catch ex As Exception

                ShowMessage("There is a problem reading the Tip Of The Day file and so they cannot be displayed. The error is " & ex.Message, "Tip Of The Day")
                Close()
                ' Close does not end the loop, so Exit Do is what stops it.
                Exit Do

            End Try

        Loop

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' This runs on every close, including one after a failed load, so an unchecked box always
    ''' stores True.
    ''' </summary>
    Private Sub frmTipOfTheDay_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        'If we do not want to see the Tip of the Day in future, then the showTipOfTheDay
        'flag in the database should be switched off. This makes the form checkbox logic set the
        'field back to the default.

        If chkOption.Checked Then
            CoreV4.Common.CurrenttblUser.ShowTipOfTheDay = False
        Else
            CoreV4.Common.CurrenttblUser.ShowTipOfTheDay = True
        End If

    End Sub

End Class
