' This part of the teacher record form copies data both ways between the bound teacher record
' (tblTeacher and its tblContact) and the form's controls. DisplayData fills the controls, mapping
' nullable dates to checked or unchecked pickers and binding the child collections to grids.
' UpdateData writes the controls back, flushes the grids and may offer to archive the record when
' the finish date changes. AddHandlers routes control change events to FormDataChanged, the Load
' handler hides controls according to education parameters, and the Validating handlers cancel
' focus changes when a CoreFunctions check rejects the text. The field m_OriginalDateFinished is
' set by DisplayData and read by UpdateData, so the archive prompt compares against whatever
' record DisplayData last loaded.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Zendevio.Models

Partial Public Class frmTeacher
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Fills every control from tblTeacher and its contact, then binds the FTE and qualification
    ''' collections to their grids. It ends by applying user access and selecting the Details tab.
    ''' </summary>
    Private Sub DisplayData()

        With tblTeacher

            Me.TabDetails.SuspendLayout() ' avoid flicker when moving data between controls

            Try

                Me.txtEMailAddress.Text = .tblContact.Email
                Me.txtLandLine1.Text = .tblContact.LandLine1
                Me.txtLandLine2.Text = .tblContact.LandLine2
                Me.txtMobileTelNo.Text = .tblContact.Mobile1
                Me.txtJobTitle.Text = .tblContact.Position
                Me.TortenixRichTextEditor1.RTFText = .tblContact.Notes
                Me.htmlBio.Html = .BioText
                Me.txtNINumber.Text = .NINumber
                Me.txtPayReference.Text = .PayReference
                Me.txtKnownAs.Text = .tblContact.KnownAs
                Me.txtDfEENo.Text = .DfEENo
                Me.txtTravelBase.Text = .TravelBase
                Me.txtPoliceCheckRef.Value = .tblContact.DBSCheckRef
                ' With no line manager only the checkbox is cleared, and the combo keeps whatever
                ' value it already held.
                If .LineManager.HasValue Then
                    Me.chkLineManager.Checked = True
                    Me.cbxLineManager.Value = .LineManager
                Else
                    Me.chkLineManager.Checked = False
                End If
                ' A missing date still gives the picker a valid value (now) but leaves it
                ' unchecked, so UpdateData writes Nothing back rather than today's date.
                If .DateStarted.HasValue Then
                    Me.dtpDateStarted.Value = .DateStarted.Value
                    Me.dtpDateStarted.Checked = True
                Else : Me.dtpDateStarted.Value = Now()
                    Me.dtpDateStarted.Checked = False
                End If
                If .DateFinished.HasValue Then
                    Me.dtpDateFinished.Value = .DateFinished.Value
                    Me.dtpDateFinished.Checked = True
                    ' Remembers the loaded finish date so UpdateData can tell whether the user
                    ' changed it before offering to archive.
                    Me.m_OriginalDateFinished = .DateFinished.Value
                Else : Me.dtpDateFinished.Value = Now()
                    Me.dtpDateFinished.Checked = False
                    Me.m_OriginalDateFinished = Nothing
                End If
                If .tblContact.DBSCheck.HasValue Then
                    Me.dtpPoliceCheck.Value = .tblContact.DBSCheck.Value
                    Me.dtpPoliceCheck.Checked = True
                Else : Me.dtpPoliceCheck.Value = Now()
                    Me.dtpPoliceCheck.Checked = False
                End If
                If .tblContact.DBSCheckSubmit.HasValue Then
                    Me.dtpPoliceCheckSubmitted.Value = .tblContact.DBSCheckSubmit.Value
                    Me.dtpPoliceCheckSubmitted.Checked = True
                Else : Me.dtpPoliceCheckSubmitted.Value = Now()
                    Me.dtpPoliceCheckSubmitted.Checked = False
                End If
                If .tblContact.DOB.HasValue Then
                    Me.dtpDOB.Value = .tblContact.DOB.Value
                    Me.dtpDOB.Checked = True
                Else
                    Me.dtpDOB.Value = Now()
                    Me.dtpDOB.Checked = False
                End If

                ' Any gender other than "M" or "F" leaves both radio buttons as they were.
                Select Case .Gender
                    Case "M"
                        Me.rdoMale.Checked = True
                    Case "F"
                        Me.rdoFemale.Checked = True
                End Select

                ' The coercion writes to the record itself: a stored basis of 5 becomes 0 on the
                ' entity before the option set displays it.
                If (.ContractBasis < 0 Or .ContractBasis > 2) Then .ContractBasis = 0 ' per payroll detail
                Me.optEmploymentStatus.Value = .ContractBasis
                Me.cbxContract.Value = .TeacherContract
                ' The grid is bound to the binding source first, then the source is pointed at the
                ' record's FTE collection, so the grid follows whatever the source holds.
                Me.dgFTE.DataSource = Me.bsFTE
                Me.bsFTE.DataSource = .tblTeacherFTEs
                Select Case .QualifiedTeacher
                    Case False
                        Me.chkQualifiedTeacher.Checked = False
                    Case True
                        Me.chkQualifiedTeacher.Checked = True
                End Select

                ' Faculty, area and department are pushed only for records that are not newly
                ' Added, so a new teacher keeps the combos' current values.
                If .ChangeTracker.State <> DataObject.Models.ObjectState.Added Then
                    Me.cbxFaculty.Value = .Faculty
                    Me.cbxGeographicalArea.Value = .Area
                    Me.cbxDepartment.Value = .Department
                End If

                ' The ContactLists tab is hidden when the lookup returns no lists. It is never set
                ' back to visible here, so it stays hidden for the life of the form. The Using
                ' block disposes the lookup object.
                Using contactLists As New ContactList(Tortenix.CoreV4.Common.ConnectionKey)
                    If contactLists.ContactListLookup(False).count = 0 Then
                        Me.tabControl.Tabs("ContactLists").Visible = False
                    End If
                End Using

                With tblTeacher.tblContact
                    Me.txtTeacherName.Populate(.Title, .FirstName, .MiddleName, .LastName)
                End With

                With tblTeacher.tblContact
                    Me.txtTeacherAddress.Populate(.AddressLine1, .AddressLine2, .Town, .County, .Country, .PostCode)
                End With
                ' Same rule as EmploymentStatus_CheckedChanged: the contract FTE panel shows only
                ' for basis 1 when teacher contracts are enabled.
                If .ContractBasis = 1 AndAlso ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTeacherContracts Then
                    Me.pnlContractFTE.Visible = True
                Else
                    Me.pnlContractFTE.Visible = False
                End If

                Me.txtPayCode.Text = tblTeacher.StdPayCode
                Me.txtBackPayCode.Text = tblTeacher.BackPayCode
                Me.txtSickPayCode.Text = tblTeacher.SickPayCode
                Me.txtExpenseCode.Text = tblTeacher.ExpensesCode
                Me.txtBankAccountName.Text = tblTeacher.BankAccountName
                Me.txtBankAccountNo.Text = tblTeacher.BankAccountNo
                Me.meSortCode.Text = tblTeacher.BankAccountSortCode
                ' A null photo clears the picture box; otherwise the stored bytes are decoded into
                ' an image through a memory stream.
                If tblTeacher.tblContact.Photo Is Nothing Then
                    Me.pbxPhoto.Image = Nothing
                Else
                    Me.pbxPhoto.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(tblTeacher.tblContact.Photo))
                End If
                Me.txtWebSiteUrl.Text = tblTeacher.tblContact.WebSiteURL

                ' Assigned after all controls are filled, so this is the value Modified holds when
                ' loading finishes, not whatever the fills triggered.
                Me.Modified = ConvertFromContact

                Me.bsTeacherQualification.DataSource = tblTeacher.tblTeacherQualifications
                ' The grid is given the collection itself (the binding source's DataSource), not
                ' the binding source.
                Me.dgQualification.DataSource = Me.bsTeacherQualification.DataSource

                Dim qAct = New List(Of tblTeacherActivity)()
                For Each do1 In tblTeacher.tblTeacherActivities
                    qAct.Add(do1)
                Next

                ' Access rules are applied after the values are loaded, and then the Details tab
                ' is brought to the front.
                SetUserAccess()

                Me.tabControl.Tabs("Details").Selected = True

            Catch ex As Exception
                ' Rethrow keeps the original stack, and the Finally block still resumes layout
                ' when loading fails.
                Throw
            Finally
                Me.TabDetails.ResumeLayout()
            End Try

        End With
    End Sub


    ''' <summary>
    ''' Reverse of DisplayData: copies control values onto tblTeacher and tblContact, then asks each
    ''' detail grid to write its own edits back.
    ''' </summary>
    Public Overrides Sub UpdateData()

        With tblTeacher

            .tblContact.AddressLine1 = Me.txtTeacherAddress.AddressLine1
            .tblContact.AddressLine2 = Me.txtTeacherAddress.AddressLine2
            .tblContact.Town = Me.txtTeacherAddress.Town
            .tblContact.County = Me.txtTeacherAddress.County
            .tblContact.Country = Me.txtTeacherAddress.Country
            .tblContact.PostCode = Me.txtTeacherAddress.PostCode

            .tblContact.Title = Me.txtTeacherName.Title
            .tblContact.FirstName = Me.txtTeacherName.FirstName
            .tblContact.MiddleName = Me.txtTeacherName.MiddleName
            .tblContact.LastName = Me.txtTeacherName.LastName
            .tblContact.Email = Me.txtEMailAddress.Text
            .tblContact.LandLine1 = Me.txtLandLine1.Text
            .tblContact.LandLine2 = Me.txtLandLine2.Text
            .tblContact.Mobile1 = Me.txtMobileTelNo.Text
            .tblContact.Position = Me.txtJobTitle.Text
            .tblContact.Notes = Me.TortenixRichTextEditor1.RTFText
            .BioText = Me.htmlBio.Html
            .NINumber = Me.txtNINumber.Text
            .PayReference = Me.txtPayReference.Text
            .tblContact.KnownAs = Me.txtKnownAs.Text
            .DfEENo = Me.txtDfEENo.Text
            .TravelBase = Me.txtTravelBase.Text
            .tblContact.DBSCheckRef = Me.txtPoliceCheckRef.Text
            ' The archive question is asked only when a finish date is checked, the record is not
            ' yet archived, and the date differs from the loaded one. For example, loaded 1 March
            ' and left at 1 March gives no prompt, while changed to 5 March prompts.
            If Me.dtpDateFinished.Checked = True Then
                If .Archive = False Then
                    If Me.m_OriginalDateFinished <> Me.dtpDateFinished.Value Then
                        Dim ans As Boolean = CoreFunctions.Question("This teacher has a finish date entered - would you like to archive the record?", "Teacher")
                        If ans = True Then
                            .Archive = True
                        End If
                    End If
                End If
            End If
            ' Round-tripping through ToShortDateString and CDate drops the time of day, so a
            ' picker value of 15:42 on a given day is stored as midnight of that day. The same
            ' holds for each date below.
            If Me.dtpDOB.Checked Then
                .tblContact.DOB = CDate(Me.dtpDOB.Value.ToShortDateString)
            Else
                .tblContact.DOB = Nothing
            End If
            If Me.dtpDateFinished.Checked Then
                .DateFinished = CDate(Me.dtpDateFinished.Value.ToShortDateString)
            Else
                .DateFinished = Nothing
            End If
            If Me.dtpDateStarted.Checked Then
                .DateStarted = CDate(Me.dtpDateStarted.Value.ToShortDateString)
            Else
                .DateStarted = Nothing
            End If
            If Me.dtpPoliceCheck.Checked Then
                .tblContact.DBSCheck = CDate(Me.dtpPoliceCheck.Value.ToShortDateString)
            Else
                .tblContact.DBSCheck = Nothing
            End If
            If Me.dtpPoliceCheckSubmitted.Checked Then
                .tblContact.DBSCheckSubmit = CDate(Me.dtpPoliceCheckSubmitted.Value.ToShortDateString)
            Else
                .tblContact.DBSCheckSubmit = Nothing
            End If
            If Me.pnlContractFTE.Visible Then
                .TeacherContract = Me.cbxContract.Value
            End If
            ' If neither radio button is checked the stored gender is left unchanged.
            If Me.rdoMale.Checked Then
                .Gender = "M"
            ElseIf Me.rdoFemale.Checked Then
                .Gender = "F"
            End If
            .ContractBasis = Me.optEmploymentStatus.Value

            If Me.chkQualifiedTeacher.Checked = True Then
                .QualifiedTeacher = True
            Else
                .QualifiedTeacher = False
            End If
            ' An empty combo becomes Guid.Empty, because CType(Nothing, Guid) yields the zero
            ' Guid, rather than clearing the field.
            .Department = If(Me.cbxDepartment.Value Is Nothing, CType(Nothing, Guid), CType(Me.cbxDepartment.Value, Guid))
            .Faculty = If(Me.cbxFaculty.Value Is Nothing, CType(Nothing, Guid), CType(Me.cbxFaculty.Value, Guid))
            .Area = If(Me.cbxGeographicalArea.Value Is Nothing, CType(Nothing, Guid), CType(Me.cbxGeographicalArea.Value, Guid))
            .TeacherContract = Me.cbxContract.Value
            ' An unchecked line manager box clears the reference whatever the combo shows.
            If Me.chkLineManager.Checked Then
                .LineManager = Me.cbxLineManager.Value
            Else
                .LineManager = Nothing
            End If
            .StdPayCode = Me.txtPayCode.Text
            .BackPayCode = Me.txtBackPayCode.Text
            .SickPayCode = Me.txtSickPayCode.Text
            .ExpensesCode = Me.txtExpenseCode.Text
            .BankAccountName = Me.txtBankAccountName.Text
            .BankAccountNo = Me.txtBankAccountNo.Text
            ' Only text 8 or 2 characters long is stored, for example "12-34-56" has 8. Any other
            ' length leaves the record's previous sort code in place.
            If Me.meSortCode.Text.Length = 8 OrElse Me.meSortCode.Text.Length = 2 Then
                .BankAccountSortCode = Me.meSortCode.Text
            End If
            .tblContact.WebSiteURL = Me.txtWebSiteUrl.Text
            ' The photo is re-encoded as JPEG on every save. The buffer is sized to the stream
            ' length and the stream is rewound to 0 before reading it back.
            If Me.pbxPhoto.Image Is Nothing Then
                .tblContact.Photo = Nothing
            Else
                Dim oMS As New IO.MemoryStream()
                Me.pbxPhoto.Image.Save(oMS, System.Drawing.Imaging.ImageFormat.Jpeg)
                Dim b(oMS.Length - 1) As Byte
                oMS.Position = 0
                oMS.Read(b, 0, oMS.Length)
                .tblContact.Photo = b
            End If

            ' Grid edits are flushed after the header fields, so each grid writes into collections
            ' of the already updated record.
            Me.dgActivities.UpdateData()
            Me.dgFTE.UpdateData()
            Me.dgPayScales.UpdateData()
            Me.dgQualification.UpdateData()

        End With

    End Sub

    ''' <summary>
    ''' Each editable control's change event goes to FormDataChanged. The hire or loan control
    ''' instead uses FormChanged. The name, address and bio controls get two events each (Modified
    ''' or HTMLChanged as well as TextChanged).
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler Me.rdoFemale.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.rdoMale.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.optEmploymentStatus.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtTeacherName.Modified, AddressOf FormDataChanged
        AddHandler Me.txtTeacherAddress.Modified, AddressOf FormDataChanged

        AddHandler Me.txtTeacherName.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtTeacherAddress.TextChanged, AddressOf FormDataChanged

        AddHandler Me.cbxFaculty.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxGeographicalArea.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkQualifiedTeacher.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtDfEENo.TextChanged, AddressOf FormDataChanged

        AddHandler Me.txtEMailAddress.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtLandLine1.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtLandLine2.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtJobTitle.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtKnownAs.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtNINumber.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtMobileTelNo.TextChanged, AddressOf FormDataChanged
        AddHandler Me.TortenixRichTextEditor1.TextChanged, AddressOf FormDataChanged
        AddHandler Me.htmlBio.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtPayReference.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtTravelBase.TextChanged, AddressOf FormDataChanged

        AddHandler Me.dtpDateFinished.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.dtpDateStarted.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.dtpDOB.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.dtpPoliceCheck.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.dtpPoliceCheckSubmitted.ValueChanged, AddressOf FormDataChanged

        AddHandler Me.cbxContract.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtMinimumHours.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtMaximumHours.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtPoliceCheckRef.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtPayCode.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtBackPayCode.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtSickPayCode.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtExpenseCode.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtBankAccountName.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtBankAccountNo.TextChanged, AddressOf FormDataChanged
        AddHandler Me.meSortCode.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtWebSiteUrl.TextChanged, AddressOf FormDataChanged

        AddHandler Me.TortenixResourceHireLoan1.HireLoanChanged, AddressOf FormChanged

        AddHandler Me.chkLineManager.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.cbxLineManager.ValueChanged, AddressOf FormDataChanged

        ' The event is taken from the combo nested inside the membership control, not from the
        ' control itself.
        AddHandler Me.TortenixContactListMembership1.cbxContactListList.ValueChanged, AddressOf FormDataChanged

        AddHandler Me.htmlBio.HTMLChanged, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' Hides area, department, faculty and pay scale controls when the matching education parameter
    ''' is off. Each flag is read through its own tblParameterEducation call.
    ''' </summary>
    Private Sub frmTeacher_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseArea = False Then
            Me.lblGeographicalArea.Visible = False
            Me.cbxGeographicalArea.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseDepartment = False Then
            Me.lblBusinessDepartment.Visible = False
            Me.cbxDepartment.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseFaculty = False Then
            Me.lblFaculty.Visible = False
            Me.cbxFaculty.Visible = False
        End If
        If (ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UsePayscales = False) Then
            Me.tabControl.Tabs("TeacherPayScalesTab").Visible = False
        End If

        ' InitialiseFunction runs after the hiding, with the parameter-driven visibility already
        ' set.
        InitialiseFunction()

        ' Modified is reset from ConvertFromContact after initialisation, so changes made while
        ' initialising do not decide the starting state.
        Me.Modified = ConvertFromContact

    End Sub


    Private Sub txtLandLine1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLandLine1.Validating

        ' validate required fields
        If Not CoreFunctions.ValidHomeTelNoCheck(Me.txtLandLine1.Text) Then
            ' Cancel the event
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Cancelling the event keeps focus in the field until the second landline passes the home
    ''' number check.
    ''' </summary>
    Private Sub txtLandLine2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLandLine2.Validating

        If Not CoreFunctions.ValidHomeTelNoCheck(Me.txtLandLine2.Text) Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Uses the mobile-number check rather than the home-number check used for the landlines.
    ''' </summary>
    Private Sub txtMobTelNo_Validation(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMobileTelNo.Validating

        If Not CoreFunctions.ValidMobTelNoCheck(Me.txtMobileTelNo.Text) Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' An account number rejected by ValidAccountNoCheck keeps focus in the field.
    ''' </summary>
    Private Sub txtDDAccountNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBankAccountNo.Validating

        If Not CoreFunctions.ValidAccountNoCheck(Me.txtBankAccountNo.Text) Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause and AddHandlers does not attach it, so it runs only if
    ''' subscribed elsewhere.
    ''' </summary>
    Private Sub txtDDSortCode_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        If Not CoreFunctions.ValidDDSortCodeCheck(Me.meSortCode.Text) Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' An address rejected by ValidEmailCheck cancels validation and holds focus in the email box.
    ''' </summary>
    Private Sub txtEmail_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMailAddress.Validating

        If Not CoreFunctions.ValidEmailCheck(Me.txtEMailAddress.Text) Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Minimum and maximum hours are each checked on their own; nothing here compares one against
    ''' the other.
    ''' </summary>
    Private Sub txtMinimumHours_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtMinimumHours.Validating

        If Not CoreFunctions.ValidHoursCheck(Me.txtMinimumHours.Text) Then
            e.Cancel = True
        End If

    End Sub

    Private Sub txtMaximumHours_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtMaximumHours.Validating

        If Not CoreFunctions.ValidHoursCheck(Me.txtMaximumHours.Text) Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Re-applies the contract panel rule when the employment status changes. It has no Handles
    ''' clause, and any exception leaves the panel's visibility as it was.
    ''' </summary>
    Private Sub EmploymentStatus_CheckedChanged(sender As Object, e As EventArgs)

        Try

            If Me.optEmploymentStatus.Value = 1 AndAlso ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTeacherContracts Then
                Me.pnlContractFTE.Visible = True
            Else
                Me.pnlContractFTE.Visible = False
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sets Modified directly instead of going through FormDataChanged.
    ''' </summary>
    Private Sub txtContactHours_TextChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

    Private Sub txtOtherDirectedHours_TextChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

    Private Sub txtUnprogrammedHours_TextChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

    ''' <summary>
    ''' Marks the record changed when a note is added or edited.
    ''' </summary>
    Private Sub TortenixCustomerNotes1_NoteAddedOrChanged()
        Modified = True
    End Sub


    ''' <summary>
    ''' Edits made in the embedded user access control count as changes to the teacher record.
    ''' </summary>
    Private Sub TortenixUserAccess_Modified() Handles TortenixUserAccess.UserAccessModified
        Modified = True
    End Sub

End Class
