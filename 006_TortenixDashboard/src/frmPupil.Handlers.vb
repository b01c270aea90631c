Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmPupil
    Inherits Dashboard.frmRecordCardBase

    Public Delegate Sub PupilChangedEventHandler(ByVal tblPupil As tblPupil)
    Public Delegate Sub PupilCreatedEventHandler(ByVal tblPupil As tblPupil)
    Public Delegate Sub UpdateContactEventHandler()

#Region "Details"

    ''' <summary>
    ''' Any edit of the pupil's own fields marks the card modified; an address change is noted
    ''' apart, so parents at the same address can be offered it.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler txtPupilName.Modified, AddressOf FormDataChanged
        AddHandler txtAddress.Modified, AddressOf PupilAddressChanged
        AddHandler txtHomePhone.TextChanged, AddressOf FormDataChanged
        AddHandler txtPupilEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtPupilMobile.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmergencyContactNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtUniquePupilID.TextChanged, AddressOf FormDataChanged
        AddHandler txtSen.TextChanged, AddressOf FormDataChanged
        AddHandler txtMedicalNotes.TextChanged, AddressOf FormDataChanged
        AddHandler txtDietaryNeeds.TextChanged, AddressOf FormDataChanged
        AddHandler txtNotes.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxFunding.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxEthnicGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxParent1RelationshipType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxParent2RelationshipType.ValueChanged, AddressOf FormDataChanged
        AddHandler OptGender.ValueChanged, AddressOf FormDataChanged
        AddHandler chkDisability.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkFreeSchoolMeals.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkLookedAfterChild.CheckedChanged, AddressOf FormDataChanged
        AddHandler dtpConsentDate1.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpConsentDate2.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpConsentDate3.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpConsentDate4.ValueChanged, AddressOf FormDataChanged
    End Sub

    ''' <summary>
    ''' The pupil's timetable report takes the pupil.
    ''' </summary>
    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As List(Of Object)) As Boolean
        Select Case FunctionKey
            Case "PrintPupilTimetable"
                Arguments.Add(tblPupil.PupilID)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Medical notes and dietary needs were once stored as RTF; their plain text is shown.
    ''' Text that is not RTF is returned as it is.
    ''' </summary>
    Private Shared Function ConvertFromRTF(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) OrElse Not Text.TrimStart.StartsWith("{\rtf") Then Return Text
        Using rtb As New RichTextBox
            Try
                rtb.Rtf = Text
                Return rtb.Text
            Catch ex As ArgumentException
                Return Text
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Titles are used for adults only, as DisplayData and UpdateData treat them.
    ''' </summary>
    Private Sub chkAdult_CheckedChanged(sender As Object, e As EventArgs) Handles chkAdult.CheckedChanged
        txtPupilName.UseTitle = chkAdult.Checked
        If tblPupil IsNot Nothing Then Modified = True
    End Sub

    ''' <summary>
    ''' The ethnic group and its EMS code lookup show only while the box is ticked; UpdateData saves
    ''' no group while it is clear.
    ''' </summary>
    Private Sub chkEthnicGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkEthnicGroup.CheckedChanged
        cbxEthnicGroup.Visible = chkEthnicGroup.Checked
        btnEMS.Visible = chkEthnicGroup.Checked
        If tblPupil IsNot Nothing Then Modified = True
    End Sub

    Private Sub chkSEN_CheckedChanged(sender As Object, e As EventArgs) Handles chkSEN.CheckedChanged
        txtSen.Enabled = chkSEN.Checked
        lblSENNumber.Enabled = chkSEN.Checked
        If tblPupil IsNot Nothing Then Modified = True
    End Sub

    ''' <summary>
    ''' Picks the ethnic group by its EMS code.
    ''' </summary>
    Private Sub btnEMS_Click(sender As Object, e As EventArgs) Handles btnEMS.Click
        Using frm As New frmEMSEthnicGroupLookup
            If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.EthnicGroupCode.HasValue Then
                cbxEthnicGroup.Value = frm.EthnicGroupCode.Value
                Modified = True
            End If
        End Using
    End Sub

    Private Sub btnPhoto_Click(sender As Object, e As EventArgs) Handles btnPhoto.Click
        Using dg As New frmGetImage(False)
            ' On cancel the current photo is kept.
            If dg.Display(txtPupilName.FirstName & " " & txtPupilName.LastName, pbxPhoto.Image) <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxPhoto.Image = dg.GetImage()
            Modified = True
        End Using
    End Sub

    Private Sub btnDeletePhoto_Click(sender As Object, e As EventArgs) Handles btnDeletePhoto.Click
        pbxPhoto.Image = Nothing
        Modified = True
    End Sub

    ''' <summary>
    ''' A date of birth may not lie in the future.
    ''' </summary>
    Private Sub dtpDOB_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtpDOB.Validating
        If dtpDOB.Checked AndAlso dtpDOB.Value.Date > Today Then
            CoreFunctions.ShowErrorMessage("The date of birth cannot be in the future", "Pupil")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The age shown follows the date of birth.
    ''' </summary>
    Private Sub dtpDOB_ValueChanged(sender As Object, e As EventArgs) Handles dtpDOB.ValueChanged
        If tblPupil Is Nothing Then Exit Sub
        If dtpDOB.Checked Then
            Dim dob As Date = dtpDOB.Value.Date
            txtPupilName.SetDOBValue(dob)
            If dob <= Today Then
                Dim age As Integer = Today.Year - dob.Year
                If dob.AddYears(age) > Today Then age -= 1
                txtAge.Text = age.ToString
            Else
                txtAge.Text = ""
            End If
        Else
            txtAge.Text = ""
        End If
        Modified = True
    End Sub

#End Region

#Region "Parents"

    Private Sub txtParent1Name_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtParent1Name.EditorButtonClick
        ParentButtonClick(1, e.Button.Key)
    End Sub

    Private Sub txtParent2Name_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtParent2Name.EditorButtonClick
        ParentButtonClick(2, e.Button.Key)
    End Sub

    ''' <summary>
    ''' Edit opens the linked parent, or a new parent at the pupil's address when none is linked;
    ''' Delete unlinks the parent from the pupil.
    ''' </summary>
    Private Sub ParentButtonClick(ByVal ParentNo As Integer, ByVal Key As String)
        Dim parentID As Guid? = If(ParentNo = 1, tblPupil.Parent1ContactID, tblPupil.Parent2ContactID)

        Select Case Key
            Case "Delete"
                If Not parentID.HasValue Then Exit Sub
                If ParentNo = 1 Then
                    tblPupil.Parent1ContactID = Nothing
                    tblPupil.Parent1RelationshipType = Nothing
                    cbxParent1RelationshipType.Value = Guid.Empty
                    Parent1Removed = True
                Else
                    tblPupil.Parent2ContactID = Nothing
                    tblPupil.Parent2RelationshipType = Nothing
                    cbxParent2RelationshipType.Value = Guid.Empty
                    Parent2Removed = True
                End If
                DisplayParentNameAndButton()
                Modified = True

            Case Else
                Dim frm As New frmParent
                If parentID.HasValue Then
                    AddHandler frm.ParentUpdated, Sub(tblContact As tblContact) ParentSaved(ParentNo, tblContact)
                    frm.Display(parentID.Value)
                Else
                    AddHandler frm.ContactCreated, Sub(tblContact As tblContact) ParentSaved(ParentNo, tblContact)
                    AddHandler frm.ParentUpdated, Sub(tblContact As tblContact) ParentSaved(ParentNo, tblContact)
                    frm.Populate(formDisplayType.AddNew, Guid.Empty)
                    frm.Create(txtPupilName.LastName, txtAddress.AddressLine1, txtAddress.AddressLine2, txtAddress.Town, txtAddress.County, txtAddress.Country, txtAddress.PostCode, txtHomePhone.Text)
                    frm.Show()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A parent saved from the parent card is linked to the pupil (or its name refreshed).
    ''' </summary>
    Private Sub ParentSaved(ByVal ParentNo As Integer, ByVal tblContact As tblContact)
        If tblContact Is Nothing Then Exit Sub
        Dim tblParent As tblParent
        Using proxy As New Parent(Common.ConnectionKey)
            tblParent = proxy.GetParent(tblContact.ContactID)
        End Using
        If tblParent Is Nothing Then Exit Sub
        If ParentNo = 1 Then
            If tblPupil.Parent1ContactID <> tblParent.ParentID Then
                tblPupil.tblParentByParent1ContactID = tblParent
                tblPupil.Parent1ContactID = tblParent.ParentID
                Modified = True
            Else
                tblPupil.tblParentByParent1ContactID.tblContact = tblParent.tblContact
            End If
        Else
            If tblPupil.Parent2ContactID <> tblParent.ParentID Then
                tblPupil.tblParentByParent2ContactID = tblParent
                tblPupil.Parent2ContactID = tblParent.ParentID
                Modified = True
            Else
                tblPupil.tblParentByParent2ContactID.tblContact = tblParent.tblContact
            End If
        End If
        DisplayParentNameAndButton()
    End Sub

#End Region

#Region "Schools"

    Private Sub RefreshSchoolGrid()
        bsPupilSchool.DataSource = tblPupil.tblPupilSchools.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).OrderBy(Function(O) O.StartDate).ToList
        dgSchools.DataBind()
    End Sub

    ''' <summary>
    ''' Typed text that matches no school is refused; a school from the list is written to the
    ''' enrolment at once.
    ''' </summary>
    Private Sub cbxSchool_Leave(sender As Object, e As EventArgs) Handles cbxSchool.Leave
        If cbxSchool.Text <> "" AndAlso Not cbxSchool.IsItemInList Then
            CoreFunctions.ShowErrorMessage("Please select a school from the list", "Pupil")
            Exit Sub
        End If
        dgSchools.UpdateData()
    End Sub

    ''' <summary>
    ''' An end date before its start is cleared; any change marks the pupil modified.
    ''' </summary>
    Private Sub dgSchools_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgSchools.AfterCellUpdate
        If TypeOf e.Cell.Row.ListObject Is tblPupilSchool Then
            Dim tblPupilSchool As tblPupilSchool = CType(e.Cell.Row.ListObject, tblPupilSchool)
            If tblPupilSchool.EndDate.HasValue AndAlso tblPupilSchool.EndDate.Value < tblPupilSchool.StartDate Then
                CoreFunctions.ShowErrorMessage("The end date cannot be before the start date", "Pupil")
                tblPupilSchool.EndDate = Nothing
                e.Cell.Row.Refresh()
            End If
        End If
        Modified = True
    End Sub

    Private Sub dgSchools_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles dgSchools.DoubleClickRow
        If e.Row Is Nothing OrElse Not TypeOf e.Row.ListObject Is tblPupilSchool Then Exit Sub
        Dim frm As New frmSchool
        frm.Display(CType(e.Row.ListObject, tblPupilSchool).SchoolID)
    End Sub

    ''' <summary>
    ''' A right click activates the enrolment under the pointer and opens the school menu.
    ''' </summary>
    Private Sub dgSchools_MouseClick(sender As Object, e As MouseEventArgs) Handles dgSchools.MouseClick
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim element As Infragistics.Win.UIElement = dgSchools.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        If element Is Nothing Then Exit Sub
        Dim aRow As UltraGridRow = CType(element.GetContext(GetType(UltraGridRow)), UltraGridRow)
        If aRow Is Nothing Then Exit Sub
        aRow.Activate()
        mnuSchool.Show(dgSchools, e.Location)
    End Sub

    Private Sub mnuSchoolDelete_Click(sender As Object, e As EventArgs) Handles mnuSchoolDelete.Click
        If dgSchools.ActiveRow Is Nothing OrElse Not TypeOf dgSchools.ActiveRow.ListObject Is tblPupilSchool Then Exit Sub
        CType(dgSchools.ActiveRow.ListObject, tblPupilSchool).MarkAsDeleted()
        Modified = True
        RefreshSchoolGrid()
    End Sub

#End Region

#Region "External pupil database"

    ''' <summary>
    ''' Looks the unique pupil ID up in the external pupil database.
    ''' </summary>
    Private Sub btnExternalSearchUPID_Click(sender As Object, e As EventArgs) Handles btnExternalSearchUPID.Click
        frmExternalPupilLookup = New frmExternalPupilLookup
        frmExternalPupilLookup.Display(tblPupil, txtUniquePupilID.Text)
    End Sub

    ''' <summary>
    ''' Fills the card from the external pupil's row, through the column names mapped in the
    ''' education parameters; a column that is not mapped or not in the row leaves its field as it
    ''' is.
    ''' </summary>
    Private Sub frmExternalPupilLookup_ExternalPupilSelected(ByVal dr As DataRow) Handles frmExternalPupilLookup.ExternalPupilSelected
        If dr Is Nothing Then Exit Sub
        Dim p As tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)

        Dim title As String = txtPupilName.Title
        Dim firstName As String = ExternalValue(dr, p.EPFirstName, txtPupilName.FirstName)
        Dim middleName As String = ExternalValue(dr, p.EPMiddleName, txtPupilName.MiddleName)
        Dim lastName As String = ExternalValue(dr, p.EPLastName, txtPupilName.LastName)
        txtPupilName.Populate(title, firstName, middleName, lastName)

        txtAddress.Populate(ExternalValue(dr, p.EPAddressLine1, txtAddress.AddressLine1),
                            ExternalValue(dr, p.EPAddressLine2, txtAddress.AddressLine2),
                            ExternalValue(dr, p.EPTown, txtAddress.Town),
                            ExternalValue(dr, p.EPCounty, txtAddress.County),
                            ExternalValue(dr, p.EPCountry, txtAddress.Country),
                            ExternalValue(dr, p.EPPostCode, txtAddress.PostCode))

        txtUniquePupilID.Text = ExternalValue(dr, p.EPUPN, txtUniquePupilID.Text)
        txtSen.Text = ExternalValue(dr, p.EPSEN, txtSen.Text)
        txtHomePhone.Text = ExternalValue(dr, p.EPParentHomeTelNo, txtHomePhone.Text)

        Dim dob As String = ExternalValue(dr, p.EPDOB, "")
        If IsDate(dob) Then
            dtpDOB.Value = CDate(dob).Date
            dtpDOB.Checked = True
        End If

        ' The gender column holds the external database's own codes for male and female.
        Dim gender As String = ExternalValue(dr, p.EPGender, "")
        If gender <> "" Then
            If p.EPMale <> "" AndAlso String.Equals(gender, p.EPMale, StringComparison.OrdinalIgnoreCase) Then
                OptGender.Value = "M"
            ElseIf p.EPFemale <> "" AndAlso String.Equals(gender, p.EPFemale, StringComparison.OrdinalIgnoreCase) Then
                OptGender.Value = "F"
            End If
        End If

        Dim fsm As String = ExternalValue(dr, p.EPFreeSchoolMeals, "")
        If fsm <> "" Then chkFreeSchoolMeals.Checked = IsTrue(fsm)
        Dim lac As String = ExternalValue(dr, p.EPLookedAfterChild, "")
        If lac <> "" Then chkLookedAfterChild.Checked = IsTrue(lac)

        Modified = True
    End Sub

    Private Shared Function ExternalValue(ByVal dr As DataRow, ByVal ColumnName As String, ByVal CurrentValue As String) As String
        If String.IsNullOrEmpty(ColumnName) OrElse Not dr.Table.Columns.Contains(ColumnName) Then Return CurrentValue
        If IsDBNull(dr(ColumnName)) Then Return CurrentValue
        Return CStr(dr(ColumnName)).Trim
    End Function

    Private Shared Function IsTrue(ByVal Value As String) As Boolean
        Select Case Value.Trim.ToUpperInvariant
            Case "Y", "YES", "T", "TRUE", "1", "-1"
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

End Class
