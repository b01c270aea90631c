Imports Tortenix.CoreV4

Partial Public Class frmParameterEducation
    Inherits Tortenix.Dashboard.frmSingleBase

    ''' <summary>
    ''' The external database settings only apply while the external pupil database is in use.
    ''' </summary>
    Private Sub chkExternalPupilDatabase_CheckedChanged(sender As Object, e As EventArgs) Handles chkExternalPupilDatabase.CheckedChanged
        tcExternalDatabse.Enabled = chkExternalPupilDatabase.Checked
    End Sub

    Private Sub chkManagementPayscale_CheckedChanged(sender As Object, e As EventArgs) Handles chkManagementPayscale.CheckedChanged
        cbxManagamentPayscale.Visible = chkManagementPayscale.Checked
    End Sub

    Private Sub chkPPAActivity_CheckedChanged(sender As Object, e As EventArgs) Handles chkPPAActivity.CheckedChanged
        cbxPPAActivity.Visible = chkPPAActivity.Checked
    End Sub

    Private Sub chkUseAllocHours_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseAllocHours.CheckedChanged
        lblUseAllocHours.Enabled = chkUseAllocHours.Checked
        txtAllocHoursText.Enabled = chkUseAllocHours.Checked
    End Sub

    ''' <summary>
    ''' Picks the external pupil DSN from the machine's ODBC data sources.
    ''' </summary>
    Private Sub btnShowDsns1_Click(sender As Object, e As EventArgs) Handles btnShowDsns1.Click
        Dim frm As New frmDSNList
        If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.SelectedDSN IsNot Nothing Then
            txtExternalPupilDNS1.Text = frm.SelectedDSN
        End If
    End Sub

    ''' <summary>
    ''' Reads the external view with the settings on screen, for pupils whose last name (the column
    ''' mapped on the Field Mapping tab) starts with the test name, and shows them in the grid.
    ''' </summary>
    Private Sub btnTestConnection1_Click(sender As Object, e As EventArgs) Handles btnTestConnection1.Click

        If txtExternalPupilDNS1.Text = "" OrElse txtExternalPupilView1.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please enter the External Pupil DSN and the View or Table Name", "Test Connection")
            Exit Sub
        End If

        Dim sConnection As String = "DSN=" & txtExternalPupilDNS1.Text & ";UID=" & txtExternalPupilUID1.Text & ";PWD=" & txtExternalPupilPWD1.Text
        Dim sSQL As String = "SELECT * FROM " & txtExternalPupilView1.Text
        If txtEPLastName.Text <> "" AndAlso txtTestPupilName.Text <> "" Then
            sSQL &= " WHERE " & txtEPLastName.Text & " LIKE ?"
        End If

        Try
            Using cn As New System.Data.Odbc.OdbcConnection(sConnection)
                Using cmd As New System.Data.Odbc.OdbcCommand(sSQL, cn)
                    If txtEPLastName.Text <> "" AndAlso txtTestPupilName.Text <> "" Then
                        cmd.Parameters.AddWithValue("LastName", txtTestPupilName.Text & "%")
                    End If
                    Dim ds As New DataSet
                    Using da As New System.Data.Odbc.OdbcDataAdapter(cmd)
                        da.Fill(ds)
                    End Using
                    grdTest.DataSource = ds
                    grdTest.DataBind()
                End Using
            End Using
            CoreFunctions.ShowMessage("Connection succeeded", "Test Connection")
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Test Connection")
        End Try

    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim oExport As New Export
        oExport.OpenInExcel(grdTest)
    End Sub

End Class
