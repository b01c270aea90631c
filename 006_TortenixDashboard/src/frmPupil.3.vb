' Moves a pupil between the form's controls and the tblPupil entity, and saves it. DisplayData
' fills the controls from tblPupil, and UpdateData copies them back. UpdateOK then writes the
' record, and for a newly added pupil it first looks for a stored contact and pupil with the same
' details. It offers a merge, folds newly added parent contacts into matching stored ones through
' CheckParentContacts, saves, and reloads tblPupil. After the pupil is stored, each loaded
' sub-panel saves its own data and events are raised. The tab handler keeps an unsaved new pupil
' on the tabs that need no stored pupil ID.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.Drawing.Printing
Imports Infragistics.CalcEngine
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms
Imports Tortenix.Models
Imports System.Drawing.Imaging

Partial Public Class frmPupil
    Inherits frmRecordCardBase

#Region "Form Variables"


#End Region

#Region "Form Routines"

    ''' <summary>
    ''' Returns False when the merge prompt is cancelled, when a pupil is set as its own parent,
    ''' when the exam or resource-hire panel refuses, or when any exception is caught. Otherwise it
    ''' returns True after raising PupilChanged or PupilCreated.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        Try

            ' The change-of-address dialog is offered only for stored records that are being
            ' edited and whose address was changed. New and deleted pupils skip it.
            If tblPupil IsNot Nothing Then
                If (tblPupil.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted) AndAlso (Not tblPupil.ChangeTracker.State = DataObject.Models.ObjectState.Added) Then
                    If AddressChanged Then

                        Dim tableName As String = "Pupil"

                        frmChangeAddress = New Tortenix.Dashboard.frmChangeAddress()
                        ' The dialog is shown only when Populate reports success. It receives the
                        ' pupil ID, the table name and the current phone and address values.
                        If frmChangeAddress.Populate(CoreV4.formDisplayType.Edit, tblPupil.PupilID, tableName, tblPupil.tblContact.LandLine1, tblPupil.tblContact.AddressLine1, tblPupil.tblContact.AddressLine2, tblPupil.tblContact.Town, tblPupil.tblContact.County, tblPupil.tblContact.PostCode) Then
                            frmChangeAddress.ShowDialog()
                        End If
                    End If
                End If
            End If

            ' A pupil cannot be linked as its own parent. Both parent slots are compared against
            ' PupilID before anything is written.
            If tblPupil.Parent1ContactID IsNot Nothing AndAlso tblPupil.Parent1ContactID = tblPupil.PupilID Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Pupil must be unique to Parent", "Pupil")
                Return False
            End If

            If tblPupil.Parent2ContactID IsNot Nothing AndAlso tblPupil.Parent2ContactID = tblPupil.PupilID Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Pupil must be unique to Parent", "Pupil")
                Return False
            End If

            Using pControl As New Pupil(Tortenix.CoreV4.Common.ConnectionKey)
                ' The duplicate-detection and merge path runs only for pupils not yet stored.
                ' Stored pupils go straight to the plain update below.
                If tblPupil.ChangeTracker.State = DataObject.Models.ObjectState.Added Then

                    Dim tblpupilcontact As New tblContact
                    Using ccontrol As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
                        ' CheckContact returns a stored contact matching the entered one, or
                        ' Nothing. A Nothing result leads to the branch that creates everything
                        ' new.
                        tblpupilcontact = ccontrol.CheckContact(tblPupil.tblContact)
                    End Using

                    Dim tblExistingPupil As tblPupil = Nothing

                    If tblpupilcontact IsNot Nothing Then
                        ' A matching pupil is looked up only when a matching contact was found, so
                        ' tblExistingPupil stays Nothing otherwise.
                        tblExistingPupil = pControl.CheckPupil(tblpupilcontact.ContactID)
                    End If

                    CheckParentContacts()

                    'we are creating a new pupil 
                    If Me.CurDisplayType = CoreV4.formDisplayType.Add Then
                        If tblPupil.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                            Dim PDTO As DataObject.dtoPupilLookup
                            ' An existing lookup row is reused when the form already exists.
                            ' Otherwise a new row is added to the lookup view, and its fields are
                            ' then filled from the pupil and its contact.
                            If Me.Exists Then
                                PDTO = CType(LKbm.Current, DataObject.dtoPupilLookup)
                            Else
                                PDTO = New DataObject.dtoPupilLookup
                                LKView.Add(PDTO)
                            End If
                            PDTO.ID = tblPupil.PupilID
                            PDTO.LastName = tblPupil.tblContact.LastName
                            PDTO.FirstName = tblPupil.tblContact.FirstName
                            PDTO.AddressLine1 = tblPupil.tblContact.AddressLine1
                            PDTO.AddressLine2 = tblPupil.tblContact.AddressLine2
                            PDTO.Town = tblPupil.tblContact.Town
                            PDTO.County = tblPupil.tblContact.County
                            PDTO.PostCode = tblPupil.tblContact.PostCode
                            PDTO.ParentHomeTelNo = tblPupil.tblContact.LandLine1
                            ' The binding position is moved off the row and back, then restored to
                            ' the saved index, so that the lookup binding reports a position
                            ' change and shows the edited values. At the last row the +1 has no
                            ' effect and the -1 still moves it.
                            Dim LKpos As Integer = LKbm.Position
                            LKbm.Position += 1
                            LKbm.Position -= 1
                            LKbm.Position = LKpos
                        End If
                    End If

                    If tblExistingPupil IsNot Nothing Then

                        'We found a pupil record with these same details
                        'we need to merge 
                        Select Case Tortenix.CoreV4.CoreFunctions.Prompt("A pupil record already exists with these details. Do you want to merge this record with the existing one?", "Validate Pupil", MessageBoxButtons.YesNoCancel)
                            ' Cancel stops the save completely. Nothing has been written to the
                            ' pupil table at this point.
                            Case Windows.Forms.DialogResult.Cancel
                                Return False
                            Case Windows.Forms.DialogResult.No
                                ' No keeps both records and saves the new pupil unchanged.
                                pControl.UpdatePupil(UpdateContext, tblPupil)
                            ' Yes merges the records. The contact is merged first, then the pupil,
                            ' then the merged contact's ID becomes the PupilID before saving, and
                            ' the result is reloaded by that ID.
                            Case Windows.Forms.DialogResult.Yes

                                'DO MERGE - first check contact info
                                Using ccontrol As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
                                    tblpupilcontact = ccontrol.MergeContact(tblpupilcontact, tblPupil.tblContact)
                                End Using

                                'create merge pupil
                                tblPupil = pControl.MergeAPupil(tblExistingPupil, tblPupil)

                                'the pupil takes the ID of the merged contact
                                tblPupil.PupilID = tblpupilcontact.ContactID

                                'then add merge contact
                                tblPupil.tblContact = tblpupilcontact
                                ' Both entities are marked Modified so that UpdatePupil treats the
                                ' merged pupil and contact as existing rows, not as additions.
                                tblPupil.ChangeTracker.State = DataObject.Models.ObjectState.Modified
                                tblPupil.tblContact.ChangeTracker.State = DataObject.Models.ObjectState.Modified

                                pControl.UpdatePupil(UpdateContext, tblPupil)

                                'now retrieve the updated record
                                tblPupil = pControl.GetPupilWithContact(tblPupil.PupilID)

                        End Select

                    Else

                        ' A contact matched but no pupil uses it. The merged stored contact
                        ' replaces the entered one and is marked Modified, while the pupil itself
                        ' stays Added.
                        If tblpupilcontact IsNot Nothing Then
                            'something changed on the contact, but only if they've been found so they need to be merged as they are the same contact
                            Using ccontrol As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
                                tblpupilcontact = ccontrol.MergeContact(tblpupilcontact, tblPupil.tblContact)
                            End Using

                            'no pupil exists under this contact
                            tblPupil.tblContact = tblpupilcontact
                            tblPupil.tblContact.ChangeTracker.State = DataObject.Models.ObjectState.Modified

                            ' The reload uses GetPupil, while the other two new-pupil branches use
                            ' GetPupilWithContact.
                            pControl.UpdatePupil(UpdateContext, tblPupil)

                            'now retrieve the updated record

                            tblPupil = pControl.GetPupil(tblPupil.PupilID)

                        Else

                            'no contact or pupil found, create everything new. 

                            'convert any new contact record

                            CheckParentContacts()

                            ' Neither a contact nor a pupil matched, so the pupil and its contact
                            ' are saved as new records and then reloaded by PupilID.
                            pControl.UpdatePupil(UpdateContext, tblPupil)

                            'now retrieve the updated record
                            tblPupil = pControl.GetPupilWithContact(tblPupil.PupilID)

                        End If

                    End If
                Else
                    ' A stored pupil still has any newly added parent contacts merged into
                    ' matching stored ones before the update.
                    CheckParentContacts()
                    pControl.UpdatePupil(UpdateContext, tblPupil)
                End If
            End Using

            ' From here on the pupil itself is already saved. A False return from the exam panel
            ' reports failure, but the pupil's own changes are not undone.
            If ExamsLoaded Then
                If TortenixExam1.UpdateOk = False Then
                    Return False
                End If
            End If
            If TuitionLoaded Then
                TortenixPupilTuition1.UpdateTuition()
            End If
            If EventsLoaded Then
                TortenixEvents1.UpdateOk()
            End If
            If ApplicationsLoaded Then
                TortenixPupilApplication1.UpdateApplication()
            End If
            If WaitingListLoaded Then
                TortenixPupilWaitingList2.UpdateWaitingList()
            End If
            ' The resource-hire panel is asked to save only when it has changes, and its UpdateOK
            ' result can stop the save.
            If ResourceHiresLoaded Then
                'Update Resource Hires only if there have been changes - need Ok to allow for Creation blocking
                If TortenixResourceHireLoan1.HasChanges Then
                    If Not TortenixResourceHireLoan1.UpdateOK() Then
                        Return False
                    End If
                End If
            End If
            ' The publish profile is updated on every successful save, whether or not its tab was
            ' loaded.
            TortenixUserPublishProfile1.UpdateProfile()
            If CorrespondenceLoaded Then
                TortenixCorrespondence1.UpdateContactActivity()
            End If

            RaiseEvent UpdateContact()
            ' Modified is cleared only after the pupil and all loaded panels have saved without an
            ' exception.
            Modified = False

        Catch ex As Exception
            ' Any exception during the save or a panel update ends here. The message is shown and
            ' no PupilChanged or PupilCreated event is raised.
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False

        End Try

        ' Exists chooses the event: PupilChanged for a record that was already shown, PupilCreated
        ' for one added through this form. Deleted pupils raise neither.
        If tblPupil IsNot Nothing Then
            If tblPupil.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                If Me.Exists Then
                    RaiseEvent PupilChanged(tblPupil)
                Else
                    RaiseEvent PupilCreated(tblPupil)
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Applies only to pupils who are not adults. For each parent slot whose contact was newly
    ''' added, it asks the Contact control for a matching stored contact. If one is found, the
    ''' parent's contact is replaced by the merged stored record marked Modified, so saving updates
    ''' it instead of inserting a duplicate.
    ''' </summary>
    Private Sub CheckParentContacts()

        If tblPupil.Adult = False Then

            Using ccontrol As New Contact(Tortenix.CoreV4.Common.ConnectionKey)
                ' A parent slot is skipped when it is empty or points at the pupil itself, which
                ' UpdateOK also rejects.
                If tblPupil.Parent1ContactID IsNot Nothing AndAlso tblPupil.Parent1ContactID <> tblPupil.PupilID Then

                    If tblPupil.tblParentByParent1ContactID.tblContact IsNot Nothing Then
                        If tblPupil.tblParentByParent1ContactID.tblContact.ChangeTracker.State = DataObject.Models.ObjectState.Added Then

                            Dim tblCheckParent1 As tblContact = ccontrol.CheckContact(tblPupil.tblParentByParent1ContactID.tblContact)

                            If tblCheckParent1 IsNot Nothing Then
                                tblCheckParent1 = ccontrol.MergeContact(tblCheckParent1, tblPupil.tblParentByParent1ContactID.tblContact)
                                tblCheckParent1.ChangeTracker.State = DataObject.Models.ObjectState.Modified
                                tblPupil.tblParentByParent1ContactID.tblContact = tblCheckParent1

                            End If

                        End If
                    End If
                End If

                ' The second parent is checked only when Parent2ContactID appears among the change
                ' tracker's original values. The first parent has no such condition.
                If tblPupil.ChangeTracker.OriginalValues.ContainsKey("Parent2ContactID") Then
                    If tblPupil.Parent2ContactID IsNot Nothing AndAlso tblPupil.Parent2ContactID <> tblPupil.PupilID Then

                        If tblPupil.tblParentByParent2ContactID.tblContact IsNot Nothing Then
                            If tblPupil.tblParentByParent2ContactID.tblContact.ChangeTracker.State = DataObject.Models.ObjectState.Added Then

                                Dim tblCheckParent2 As tblContact = ccontrol.CheckContact(tblPupil.tblParentByParent2ContactID.tblContact)

                                If tblCheckParent2 IsNot Nothing Then
                                    tblCheckParent2 = ccontrol.MergeContact(tblCheckParent2, tblPupil.tblParentByParent2ContactID.tblContact)
                                    tblCheckParent2.ChangeTracker.State = DataObject.Models.ObjectState.Modified
                                    tblPupil.tblParentByParent2ContactID.tblContact = tblCheckParent2

                                End If
                            End If
                        End If
                    End If
                End If
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Fills every control from tblPupil and its contact. The menu is suspended for the whole fill
    ''' and resumed at the end.
    ''' </summary>
    Private Sub DisplayData()

        ' Both parent-removal flags are reset each time a record is displayed, as UpdateData also
        ' does.
        Parent1Removed = False
        Parent2Removed = False
        SuspendMenu()

        'show the pupil info on this tab

        'page one

        txtHomePhone.Text = tblPupil.tblContact.LandLine1

        DisplayParentNameAndButton()

        ' An empty relationship is shown as Guid.Empty, and UpdateData turns Guid.Empty back into
        ' Nothing, so the two methods keep null values stable.
        If tblPupil.Parent1RelationshipType Is Nothing Then
            cbxParent1RelationshipType.Value = Guid.Empty
        Else
            cbxParent1RelationshipType.Value = tblPupil.Parent1RelationshipType
        End If

        If tblPupil.Parent2RelationshipType Is Nothing Then
            cbxParent2RelationshipType.Value = Guid.Empty
        Else
            cbxParent2RelationshipType.Value = tblPupil.Parent2RelationshipType
        End If

        ' The ethnic-group controls are touched only when the education parameters enable ethnic
        ' groups. With no stored group, the combo and its button are hidden and the checkbox is
        ' cleared, and the first row is preselected if one exists.
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseEthnicGroups Then
            If tblPupil.EthnicGroup Is Nothing Then
                If cbxEthnicGroup.Rows.Count <> 0 Then
                    cbxEthnicGroup.SelectedRow = cbxEthnicGroup.Rows(0)
                End If
                chkEthnicGroup.Checked = False
                cbxEthnicGroup.Visible = False
                btnEMS.Visible = False
            Else

                cbxEthnicGroup.Value = tblPupil.EthnicGroup
                chkEthnicGroup.Checked = True
                cbxEthnicGroup.Visible = True
                btnEMS.Visible = True
            End If
        End If

        txtUniquePupilID.Text = tblPupil.UPID

        OptGender.Value = tblPupil.Gender

        chkAdult.Checked = tblPupil.Adult

        chkFreeSchoolMeals.Checked = tblPupil.FreeSchoolMeals
        chkLookedAfterChild.Checked = tblPupil.LookedAfterChild

        cbxFunding.Value = tblPupil.Funding
        ' An empty Funding value falls back to the first funding row.
        If CType(cbxFunding.Value, Guid) = Guid.Empty Then
            cbxFunding.SelectedRow = cbxFunding.Rows(0)
        End If

        txtSen.Text = tblPupil.SEN
        chkSEN.Checked = tblPupil.hasSEN
        chkDisability.Checked = tblPupil.Disability
        ' A missing consent date unchecks its picker. A stored date loads only its date part.
        If tblPupil.ConsentDate1 Is Nothing Then
            dtpConsentDate1.Checked = False
        Else
            dtpConsentDate1.Value = tblPupil.ConsentDate1.Value.Date
        End If
        If tblPupil.ConsentDate2 Is Nothing Then
            dtpConsentDate2.Checked = False
        Else
            dtpConsentDate2.Value = tblPupil.ConsentDate2.Value.Date
        End If
        If tblPupil.ConsentDate3 Is Nothing Then
            dtpConsentDate3.Checked = False
        Else
            dtpConsentDate3.Value = tblPupil.ConsentDate3.Value.Date
        End If
        If tblPupil.ConsentDate4 Is Nothing Then
            dtpConsentDate4.Checked = False
        Else
            dtpConsentDate4.Value = tblPupil.ConsentDate4.Value.Date
        End If

        txtEmergencyContactNo.Text = tblPupil.EmergencyContactNo
        txtDietaryNeeds.Text = ConvertFromRTF(tblPupil.DietaryNeeds)
        txtMedicalNotes.Text = ConvertFromRTF(tblPupil.MedicalNotes)

        ProfileDisplayed = False

        ' With no date of birth, the picker is unchecked and txtAge is left as it was.
        If tblPupil.tblContact.DOB Is Nothing Then
            dtpDOB.Checked = False
        Else
            dtpDOB.Value = tblPupil.tblContact.DOB.Value.Date
            txtPupilName.SetDOBValue(tblPupil.tblContact.DOB.Value.Date)
            'try and work out how old they are
            Try
                ' The age is found by turning the elapsed ticks into a DateTime counted from year
                ' 1 and subtracting 1. For example, someone born ten years and three months ago
                ' gives a span that lands in year 11, so the age shows 10. Leap days can shift the
                ' result by a day near a birthday. Any error leaves the age blank.
                Dim agetoday As TimeSpan = DateTime.Now - tblPupil.tblContact.DOB
                Dim now As New DateTime(agetoday.Ticks)
                txtAge.Text = (now.Year - 1).ToString
            Catch ex As Exception
                txtAge.Text = ""
            End Try

            dtpDOB.Checked = True
        End If

        txtPupilEmail.Text = tblPupil.tblContact.Email
        txtPupilMobile.Text = tblPupil.tblContact.Mobile1
        txtNotes.Text = tblPupil.tblContact.Notes

        ' Only adults show a title, which matches UpdateData blanking the title for non-adults.
        If tblPupil.Adult Then
            txtPupilName.UseTitle = True
        Else
            txtPupilName.UseTitle = False
        End If

        txtPupilName.Populate(tblPupil.tblContact.Title, tblPupil.tblContact.FirstName, tblPupil.tblContact.MiddleName, tblPupil.tblContact.LastName)

        txtAddress.Populate(tblPupil.tblContact.AddressLine1, tblPupil.tblContact.AddressLine2, tblPupil.tblContact.Town, tblPupil.tblContact.County, tblPupil.tblContact.Country, tblPupil.tblContact.PostCode)

        ' A record converted from a contact starts as modified. AddressChanged is cleared after
        ' the address control is filled, so that filling it does not count as a user edit.
        Me.Modified = ConvertFromContact
        'pick up change of contact from contact convert
        AddressChanged = False

        If tblPupil.tblContact.Photo Is Nothing Then
            pbxPhoto.Image = Nothing
        Else
            ' Stored photo bytes are decoded into an image through a memory stream.
            pbxPhoto.Image = Image.FromStream(New IO.MemoryStream(tblPupil.tblContact.Photo))
        End If

        bsPupilSchool.DataSource = tblPupil.tblPupilSchools

        ' The pupil number label is shown for one customer number only and hidden for all others.
        If Common.CurrentCustomer.CustomerNo = 2004 Then
            lblPupilNo.Text = "Pupil No : " & tblPupil.PupilNo.ToString
        Else
            lblPupilNo.Visible = False
        End If

        ResumeMenu()

    End Sub

    Public Overrides Sub UpdateData()
        'called before validation to update the business objects 
        'so validation is not bypassed, and also before anything is saved.

        Parent1Removed = False
        Parent2Removed = False

        ' The round trip through the short date string drops the time part, so only the date of
        ' birth is stored.
        If dtpDOB.Checked Then
            tblPupil.tblContact.DOB = CDate(dtpDOB.Value.ToShortDateString)
        Else
            tblPupil.tblContact.DOB = Nothing
        End If

        If chkEthnicGroup.Checked Then
            tblPupil.EthnicGroup = cbxEthnicGroup.Value
        Else
            tblPupil.EthnicGroup = Nothing
        End If

        ' Guid.Empty from either relationship combo is stored as Nothing, the reverse of the
        ' mapping in DisplayData.
        If CType(cbxParent1RelationshipType.Value, Guid) = Guid.Empty Then
            tblPupil.Parent1RelationshipType = Nothing
        Else
            tblPupil.Parent1RelationshipType = cbxParent1RelationshipType.Value
        End If

        If CType(cbxParent2RelationshipType.Value, Guid) = Guid.Empty Then
            tblPupil.Parent2RelationshipType = Nothing
        Else
            tblPupil.Parent2RelationshipType = cbxParent2RelationshipType.Value
        End If

        tblPupil.EmergencyContactNo = txtEmergencyContactNo.Text

        tblPupil.UPID = txtUniquePupilID.Text
        tblPupil.Funding = cbxFunding.Value

        tblPupil.Gender = OptGender.Value
        tblPupil.SEN = txtSen.Text
        tblPupil.hasSEN = chkSEN.Checked
        tblPupil.Disability = chkDisability.Checked
        tblPupil.MedicalNotes = txtMedicalNotes.Text
        tblPupil.DietaryNeeds = txtDietaryNeeds.Text

        tblPupil.Adult = chkAdult.Checked
        tblPupil.FreeSchoolMeals = chkFreeSchoolMeals.Checked
        tblPupil.LookedAfterChild = chkLookedAfterChild.Checked

        ' The consent dates are stored with the picker's full value. Unlike the date of birth,
        ' their time part is not removed.
        If dtpConsentDate1.Checked Then
            tblPupil.ConsentDate1 = dtpConsentDate1.Value
        Else
            tblPupil.ConsentDate1 = Nothing
        End If

        If dtpConsentDate2.Checked Then
            tblPupil.ConsentDate2 = dtpConsentDate2.Value
        Else
            tblPupil.ConsentDate2 = Nothing
        End If

        If dtpConsentDate3.Checked Then
            tblPupil.ConsentDate3 = dtpConsentDate3.Value
        Else
            tblPupil.ConsentDate3 = Nothing
        End If

        If dtpConsentDate4.Checked Then
            tblPupil.ConsentDate4 = dtpConsentDate4.Value
        Else
            tblPupil.ConsentDate4 = Nothing
        End If

        ' The title is kept only for adults. Non-adults get an empty title.
        If chkAdult.Checked Then
            tblPupil.tblContact.Title = txtPupilName.Title
        Else
            tblPupil.tblContact.Title = ""
        End If
        tblPupil.tblContact.FirstName = txtPupilName.FirstName
        tblPupil.tblContact.MiddleName = txtPupilName.MiddleName
        tblPupil.tblContact.LastName = txtPupilName.LastName

        tblPupil.tblContact.AddressLine1 = txtAddress.AddressLine1
        tblPupil.tblContact.AddressLine2 = txtAddress.AddressLine2
        tblPupil.tblContact.Town = txtAddress.Town
        tblPupil.tblContact.County = txtAddress.County
        tblPupil.tblContact.Country = txtAddress.Country
        tblPupil.tblContact.PostCode = txtAddress.PostCode

        tblPupil.tblContact.Notes = txtNotes.Text
        tblPupil.tblContact.Email = txtPupilEmail.Text

        tblPupil.tblContact.Mobile1 = txtPupilMobile.Text
        tblPupil.tblContact.LandLine1 = txtHomePhone.Text
        ' The photo is re-encoded as JPEG on every update. The buffer is sized to the stream
        ' length, and the stream is rewound to position 0 before reading, otherwise Read would
        ' start at the end and copy nothing.
        If pbxPhoto.Image Is Nothing Then
            tblPupil.tblContact.Photo = Nothing
        Else
            Dim photoStream As New IO.MemoryStream
            pbxPhoto.Image.Save(photoStream, ImageFormat.Jpeg)
            Dim imageData(photoStream.Length - 1) As Byte
            photoStream.Position = 0
            photoStream.Read(imageData, 0, photoStream.Length)
            tblPupil.tblContact.Photo = imageData
        End If

        'Deal with Schools
        dgSchools.UpdateData()

    End Sub

#End Region

#Region "Add Contact Activity"

    ''' <summary>
    ''' For a pupil not yet saved, only the Schools, Notes, Medical, Dietary and Detail tabs open
    ''' freely. Any other tab asks the user first, and answering No cancels the switch. Answering
    ''' Yes lets the tab change go ahead; this handler does not save the pupil itself.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) Handles TabControl1.SelectedTabChanging
        'lets see if we have a new class
        If tblPupil.ChangeTracker.State = DataObject.Models.ObjectState.Added Then
            Select Case e.Tab.Key
                Case "Schools", "Notes", "Medical", "Dietary", "Detail"

                Case Else
                    If MessageBox.Show("You need to save the Pupil before you can switch to this tab. Would you like to save?", "Pupil", MessageBoxButtons.YesNo) = DialogResult.No Then
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select
        End If
    End Sub

#End Region

End Class
