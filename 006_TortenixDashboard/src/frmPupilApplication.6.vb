Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmPupilApplication
    Inherits frmInputBase

#Region " Pupil and payer search "

    Private Sub btnFindPupil_Click(sender As Object, e As EventArgs) Handles btnFindPupil.Click
        frmSearch = New Tortenix.Dashboard.frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(Tortenix.Dashboard.frmSearch.SearchType.Pupil, False, False)
    End Sub

    Private Sub btnFindPayer_Click(sender As Object, e As EventArgs) Handles btnFindPayer.Click
        frmSearch = New Tortenix.Dashboard.frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(Tortenix.Dashboard.frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    ''' <summary>
    ''' The search hands back a pupil, a payer or both; each one found is put on the application and
    ''' shown, as frmGroupMember does.
    ''' </summary>
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If PupilLKItem IsNot Nothing Then
            m_tblPupilApplication.PupilID = PupilLKItem.ID
            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName
            txtPupilAddress.Text = PupilLKItem.AddressLine1 & vbNewLine & PupilLKItem.AddressLine2 & vbNewLine & PupilLKItem.Town & vbNewLine & PupilLKItem.County & vbNewLine & PupilLKItem.PostCode
        End If
        If PupilPayerLKItem IsNot Nothing Then
            m_tblPupilApplication.Debtor = PupilPayerLKItem.ID.Value
            If PupilPayerLKItem.Individual = True Then
                txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            Else
                txtPayerName.Text = PupilPayerLKItem.ContactName
            End If
            txtPayerAddress.Text = PupilPayerLKItem.AddressLine1 & vbNewLine & PupilPayerLKItem.AddressLine2 & vbNewLine & PupilPayerLKItem.Town & vbNewLine & PupilPayerLKItem.County & vbNewLine & PupilPayerLKItem.PostCode
        End If
        Call FormDataChanged(Me, EventArgs.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' The amount is shown back in currency form, as DisplayApplication shows it, because the save
    ''' reads it from the text after the currency sign.
    ''' </summary>
    Private Sub txtTotalPaid_Validated(sender As Object, e As EventArgs) Handles txtTotalPaid.Validated
        Dim amount As Decimal = 0
        Decimal.TryParse(txtTotalPaid.Text, Globalization.NumberStyles.Currency, Globalization.CultureInfo.CurrentCulture, amount)
        txtTotalPaid.Text = Format(amount, "Currency")
    End Sub

End Class
