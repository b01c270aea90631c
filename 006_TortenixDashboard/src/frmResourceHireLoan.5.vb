Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class frmResourceHireLoan
    Inherits frmInputBase

#Region "Check boxes"

    ''' <summary>
    ''' Each box shows the date editor it governs; a cleared box clears its date, as a new hire
    ''' starts with these dates empty.
    ''' </summary>
    Private Sub chkAgreementPrinted_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgreementPrinted.CheckedChanged
        dtpPrintedAgreement.Visible = chkAgreementPrinted.Checked
        If chkAgreementPrinted.Checked Then
            If dtpPrintedAgreement.Value Is Nothing Then dtpPrintedAgreement.Value = Now.Date
        Else
            dtpPrintedAgreement.Value = Nothing
        End If
        HasChanges = True
    End Sub

    Private Sub chkAgreementSigned_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgreementSigned.CheckedChanged
        dtpSignedAgreement.Visible = chkAgreementSigned.Checked
        If chkAgreementSigned.Checked Then
            If dtpSignedAgreement.Value Is Nothing Then dtpSignedAgreement.Value = Now.Date
        Else
            dtpSignedAgreement.Value = Nothing
        End If
        HasChanges = True
    End Sub

    Private Sub chkAgreementEndDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgreementEndDate.CheckedChanged
        dtpAgreementEndDate.Visible = chkAgreementEndDate.Checked
        If chkAgreementEndDate.Checked Then
            If dtpAgreementEndDate.Value Is Nothing Then dtpAgreementEndDate.Value = Now.Date
        Else
            dtpAgreementEndDate.Value = Nothing
        End If
        HasChanges = True
    End Sub

    Private Sub chkDateReturned_CheckedChanged(sender As Object, e As EventArgs) Handles chkDateReturned.CheckedChanged
        dtpDateReturned.Visible = chkDateReturned.Checked
        If chkDateReturned.Checked Then
            If dtpDateReturned.Value Is Nothing Then dtpDateReturned.Value = Now.Date
        Else
            dtpDateReturned.Value = Nothing
        End If
        HasChanges = True
    End Sub

    Private Sub chkReturnDue_CheckedChanged(sender As Object, e As EventArgs) Handles chkReturnDue.CheckedChanged
        dtpReturnDue.Visible = chkReturnDue.Checked
        If chkReturnDue.Checked Then
            If dtpReturnDue.Value Is Nothing Then dtpReturnDue.Value = Now.Date
        Else
            dtpReturnDue.Value = Nothing
        End If
        HasChanges = True
    End Sub

    Private Sub chkRemission_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemission.CheckedChanged
        cbxRemission.Visible = chkRemission.Checked
        If Not chkRemission.Checked Then cbxRemission.Value = Nothing
        HasChanges = True
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Enabled = chkTeacher.Checked
        If Not chkTeacher.Checked Then cbxTeacher.Value = Nothing
        HasChanges = True
    End Sub

    Private Sub chkRequirementResourceType_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequirementResourceType.CheckedChanged
        cbxRequirementResourceType.Enabled = chkRequirementResourceType.Checked
        HasChanges = True
    End Sub

    Private Sub cbxTeacher_ValueChanged(sender As Object, e As EventArgs) Handles cbxTeacher.ValueChanged
        ' Partly typed text is not a change; a teacher from the list is.
        If cbxTeacher.IsItemInList Then HasChanges = True
    End Sub

#End Region

#Region "Pupil and payer search"

    Private Sub btnSelectPupil_Click(sender As Object, e As EventArgs) Handles btnSelectPupil.Click
        Dim Searchfrm As New frmSearch()
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub

    Private Sub btnSelectPayer_Click(sender As Object, e As EventArgs) Handles btnSelectPayer.Click
        Dim Searchfrm As New frmSearch()
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    ''' <summary>
    ''' A pupil found becomes the hirer of a pupil hire; a payer found becomes the hire's debtor.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If PupilLKItem IsNot Nothing Then
            tblResourceHireLoan.PupilID = PupilLKItem.ID
            tblResourceHireLoan.ContactID = PupilLKItem.ID.Value
            m_PupilID = PupilLKItem.ID.Value
            txtPupilSearch.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName & vbNewLine &
                PupilLKItem.AddressLine1 & vbNewLine & PupilLKItem.AddressLine2 & vbNewLine & PupilLKItem.Town & vbNewLine & PupilLKItem.County & vbNewLine & PupilLKItem.PostCode
        End If
        If PupilPayerLKItem IsNot Nothing Then
            tblResourceHireLoan.Debtor = PupilPayerLKItem.ID
            Dim sName As String
            If PupilPayerLKItem.Individual = True Then
                sName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            Else
                sName = PupilPayerLKItem.ContactName
            End If
            SetPayerText(sName & vbNewLine & PupilPayerLKItem.AddressLine1 & vbNewLine & PupilPayerLKItem.AddressLine2 & vbNewLine & PupilPayerLKItem.Town & vbNewLine & PupilPayerLKItem.County & vbNewLine & PupilPayerLKItem.PostCode, sName)
        End If
        HasChanges = True
    End Sub

    ''' <summary>
    ''' The payer box shows the payer's name and address; the name alone is kept in its Tag.
    ''' </summary>
    Private Sub SetPayerText(ByVal NameAndAddress As String, ByVal Name As String)
        txtPayerSearch.Text = NameAndAddress
        txtPayerSearch.Tag = Name
    End Sub

#End Region

End Class
