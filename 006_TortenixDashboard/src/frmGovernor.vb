' Shows and edits one governor record with its contact details, and saves it through the
' record-card base form. Populate loads tblGovernor and its tblContact, or wraps a plain contact
' in a new governor. DisplayData copies the record into the controls, and UpdateData copies the
' controls back. UpdateOK saves the record and then asks each child control that was shown to save
' its own data. The child tabs load only when first needed, which the *Displayed flags track;
' Populate resets those flags for each record. Each wired edit control sets Modified through
' FormDataChanged.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject

Public Class frmGovernor

    ''' <summary>
    ''' Raised only at the end of a successful UpdateOK, after the governor and every displayed
    ''' child control have saved.
    ''' </summary>
    Public Event UpdateContact()

    ''' <summary>
    ''' Matches ShowPopupMenu so the notes controls can call back into the form with a menu key.
    ''' </summary>
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

    ''' <summary>
    ''' The same m_FunctionKey value is passed to TortenixCustomerNotes1.Display in Populate, so
    ''' notes are filed under "Governor".
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "Governor"
    End Sub

    ''' <summary>
    ''' The record being edited. DisplayData reads it, UpdateData writes it, and each child control
    ''' is loaded with its Governor value.
    ''' </summary>
    Private tblGovernor As Tortenix.DataObject.Models.tblGovernor
    ''' <summary>
    ''' True when Populate was given the ID of a contact that has no governor record yet.
    ''' DisplayData then leaves the form Modified, so the new governor counts as unsaved.
    ''' </summary>
    Private ConvertFromContact As Boolean

    ''' <summary>
    ''' Set once the appointment control has been loaded for the current record. UpdateOK saves that
    ''' control only while this is True, and Populate clears it.
    ''' </summary>
    Private AppointmentDisplayed As Boolean = False

    ''' <summary>
    ''' Builds one ribbon tab per child control, fills the lookup combos and routes change events to
    ''' FormDataChanged.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Initialize the ribbon tabs
        Dim tabAppointment As Infragistics.Win.UltraWinToolbars.RibbonTab
        ' The tab keys given here are the names that TabControl1_SelectedTabChanged later passes
        ' to HideRibbonTab and ShowRibbonTab, so they must match.
        tabAppointment = AddRibbonTab("Appointment", "Appointment", False)
        TortenixGovAppointment1.BuildRibbon(tabAppointment)

        'Initialize the ribbon tabs
        Dim tabDisclosureDocuments As Infragistics.Win.UltraWinToolbars.RibbonTab
        tabDisclosureDocuments = AddRibbonTab("DisclosureDocuments", "Disclosure Documents", False)
        TortenixGovDisclosureDoc1.BuildRibbon(tabDisclosureDocuments)

        'Initialize the ribbon tabs
        Dim tabCorrespondence As Infragistics.Win.UltraWinToolbars.RibbonTab
        tabCorrespondence = AddRibbonTab("Correspondence", "Correspondence", False)
        TortenixCustomerNotes1.BuildRibbon(tabCorrespondence)

        'Initialize the ribbon tabs
        Dim tabNotes As Infragistics.Win.UltraWinToolbars.RibbonTab
        tabNotes = AddRibbonTab("Notes", "Notes", False)
        ' Unlike the other children, txtNotes is given a key prefix and the popup callback along
        ' with its tab.
        txtNotes.BuildRibbon("Notes_", tabNotes, New dShowPopupMenu(AddressOf ShowPopupMenu))

        Dim tabApplication As Infragistics.Win.UltraWinToolbars.RibbonTab
        tabApplication = AddRibbonTab("Application", "Application", False)
        TortenixGovApplication1.BuildRibbon(tabApplication)

        ' Passes a name template with FirstName and LastName placeholders, the "Governors" label
        ' and the communication settings defined for tblGovernor.
        DefineCommunicationAndExtractMenuItems( _
            "{FirstName} {LastName}", "Governors", _
            CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblGovernor"))

        ' The combos are filled here, before any DisplayData call. DisplayData relies on
        ' cbxEthnicGroup already having rows when it picks Rows(0).
        ComboLookup.LookupEthnicGroup(Me.cbxEthnicGroup, False)
        ComboLookup.LookupCommitteeMemberType(Me.cbxCommitteeMemberType)
        ComboLookup.LookupCommittee(Me.cbxCommittee)

        ' Each of these handlers sets Modified. DisplayData fills these same controls and so fires
        ' them, which is why DisplayData resets Modified as its last step.
        AddHandler txtAddress.Modified, AddressOf FormDataChanged
        AddHandler TortenixName1.Modified, AddressOf FormDataChanged

        AddHandler txtLandLine1.TextChanged, AddressOf FormDataChanged
        AddHandler txtLandline2.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobile1.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtWorkEmail.TextChanged, AddressOf FormDataChanged

        AddHandler txtNINo.TextChanged, AddressOf FormDataChanged
        AddHandler chkDisability.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtDisabilityNo.TextChanged, AddressOf FormDataChanged
        AddHandler chkImpairment.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtDisability.TextChanged, AddressOf FormDataChanged


        ' Edits made inside the child controls also mark the whole form as modified.
        AddHandler TortenixGovAppointment1.AppointmentChanged, AddressOf FormDataChanged
        AddHandler TortenixGovDisclosureDoc1.DisclosureDocChanged, AddressOf FormDataChanged
        AddHandler TortenixGovApplication1.GovApplicationsChanged, AddressOf FormDataChanged

        AddHandler rdoFemale.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoMale.CheckedChanged, AddressOf FormDataChanged

        AddHandler cbxEthnicGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler chkEthnicGroup.CheckedChanged, AddressOf FormDataChanged


        AddHandler dtpDOB.ValueChanged, AddressOf FormDataChanged

        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged

        AddHandler txtOccupation.TextChanged, AddressOf FormDataChanged
        AddHandler txtDBSCheckRef.TextChanged, AddressOf FormDataChanged
        AddHandler dtpDBSCheck.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpDBSCheckSubmitted.ValueChanged, AddressOf FormDataChanged

        'If these features are turned off then hide the Controls
        If Not ParameterEducation.tblParameterEducation(ConnectionKey).UseEthnicGroups Then
            chkEthnicGroup.Visible = False
            cbxEthnicGroup.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Loads the record for ID and displays it, then returns the key of the governor shown. If ID
    ''' is empty, a new governor and contact are created. If no governor matches ID, the ID is read
    ''' as a contact ID. For example, a contact with no governor gives a new tblGovernor around that
    ''' contact, with Exists = True and ConvertFromContact = True, and the form ends up Modified.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) _
                        As Guid

        TortenixName1.Focus()

        Me.CurDisplayType = DisplayType

        ' An empty ID means a new record, so the name padlock is fully enabled. Existing records
        ' get only partial enabling.
        If ID = Guid.Empty Then
            'A new Governor
            tblGovernor = New Tortenix.DataObject.Models.tblGovernor
            tblGovernor.tblContact = New Tortenix.DataObject.Models.tblContact
            Me.Exists = False
            ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(TortenixName1, EnableType.True)
        Else
            Try
                'check it exists
                Me.SyncLookupView(ID)
                Using oGovernor As New Governor1(ConnectionKey)
                    tblGovernor = oGovernor.GetGovernorWithContact(ID)
                End Using

                ' No governor matches ID, so the ID is used to fetch a contact, which is then
                ' wrapped in a new governor record.
                If tblGovernor Is Nothing Then
                    'A new Governor
                    tblGovernor = New Tortenix.DataObject.Models.tblGovernor
                    ConvertFromContact = True
                    Using oContact As New Contact(ConnectionKey)
                        tblGovernor.tblContact = oContact.GetContact(ID)
                    End Using
                Else
                    ConvertFromContact = False
                End If
                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(TortenixName1, EnableType.Partial)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Governor")
                Exit Function
            End Try
        End If
        ' Guard so that DisplayData and the child controls never receive a Nothing record.
        If tblGovernor Is Nothing Then
            'A new Governor
            tblGovernor = New Tortenix.DataObject.Models.tblGovernor
            Me.Exists = False
            ConvertFromContact = False
        End If
        ' The returned key is taken from the record that was loaded or created, so it can differ
        ' from the ID passed in.
        ID = tblGovernor.Governor

        Me.RecordCardDTO = tblGovernor
        Call DisplayData()


        ' Clearing these flags makes the show* methods reload each child control for the new
        ' record the next time it is needed.
        DisclosureDocumentsDisplayed = False
        ApplicationsDisplayed = False
        MeetingDisplayed = False
        AppointmentDisplayed = False

        ' The appointment control is always loaded. The meeting control is given its appointment
        ' list only after showAppointment has displayed this governor.
        showAppointment()
        TortenixGovMeeting1.CurrentSchoolAppointmentList = TortenixGovAppointment1.ListGovApp
        ' The other tabs are loaded now only if they are already the active tab. Otherwise they
        ' load when the user selects them.
        If tabDetail.Tabs("DisclosureDocuments").Active Then showDisclosureDocuments()
        If tabDetail.Tabs("Meetings").Active Then showMeetings()
        If tabDetail.Tabs("Application").Active Then showApplications()
        TortenixCustomerNotes1.Display(Me.m_FunctionKey, tblGovernor.Governor, New dShowPopupMenu(AddressOf ShowPopupMenu))

        Return ID

    End Function

    ''' <summary>
    ''' Takes no parameters, so it is hooked to the events in New through relaxed delegate
    ''' conversion.
    ''' </summary>
    Sub FormDataChanged()
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Performs validation on the entered data
    ''' </summary>
    ''' <returns>True - No Error
    ''' <br>False - Error
    ''' </br></returns>
    ''' <remarks></remarks>
    Public Overrides Function UpdateOK() As Boolean

        Try

            ' The lookup row is edited only in ModalUpdate mode, and not when the record is marked
            ' Deleted.
            If Me.CurDisplayType = formDisplayType.ModalUpdate AndAlso _
                tblGovernor.ChangeTracker.State <> Tortenix.DataObject.Models.ObjectState.Deleted Then

                'Get the lookup record. We are either editing the current
                'one or adding a new one

                Dim oLookup As dtoGovernorLookup
                ' An existing record edits the current lookup row, while a new record adds a fresh
                ' row to LKView.
                If Me.Exists Then
                    oLookup = DirectCast(Me.LKbm.Current, dtoGovernorLookup)
                Else
                    oLookup = New dtoGovernorLookup
                    Me.LKView.Add(oLookup)
                End If

                'Update the lookup buffer view
                oLookup.AddressLine1 = tblGovernor.tblContact.AddressLine1
                oLookup.AddressLine2 = tblGovernor.tblContact.AddressLine2
                oLookup.Archive = tblGovernor.Archive
                oLookup.County = tblGovernor.tblContact.County
                oLookup.Email = tblGovernor.tblContact.Email
                oLookup.FirstName = tblGovernor.tblContact.FirstName
                ' The lookup row is keyed by the contact ID, not by the governor key.
                oLookup.ID = tblGovernor.tblContact.ContactID
                oLookup.LastName = tblGovernor.tblContact.LastName
                oLookup.Mobile1 = tblGovernor.tblContact.Mobile1
                oLookup.PostCode = tblGovernor.tblContact.PostCode
                oLookup.RegisteredDisabled = tblGovernor.RegisteredDisabled
                oLookup.TelNo = tblGovernor.tblContact.LandLine1
                oLookup.Title = tblGovernor.tblContact.Title
                oLookup.Town = tblGovernor.tblContact.Town

                'Bump the binding manager to force an update
                With Me.LKbm
                    ' Moving the position away and back forces the binding manager to refresh the
                    ' edited row. The position is clamped to the list, so on the last of 5 rows
                    ' (Position 4) the += 1 stays at 4, the -= 1 goes to 3, and the final step
                    ' restores 4.
                    Dim LKpos As Integer = .Position
                    .Position += 1
                    .Position -= 1
                    .Position = LKpos
                End With

            End If

            'Update the recordcard
            Using oGovernor As New Governor1(ConnectionKey)
                oGovernor.UpdateGovernor(UpdateContext, tblGovernor)
            End Using
            TortenixCustomerNotes1.UpdateContactActivity()

            ' Only children that were displayed are saved. For the others, Exit Function returns
            ' False, the Boolean default, so Modified stays True and UpdateContact is not raised.
            If AppointmentDisplayed Then
                If Not TortenixGovAppointment1.UpdateOK Then Return False
            End If

            If DisclosureDocumentsDisplayed Then
                If Not TortenixGovDisclosureDoc1.UpdateOk Then Exit Function
            End If

            If MeetingDisplayed Then
                If Not TortenixGovMeeting1.UpdateOk Then Exit Function
            End If

            If ApplicationsDisplayed Then
                If Not TortenixGovApplication1.UpdateOk Then Exit Function
            End If

            RaiseEvent UpdateContact()
            Me.Modified = False
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies tblGovernor into the controls. Because this fires the change handlers, Modified is
    ''' set explicitly at the end.
    ''' </summary>
    Private Sub DisplayData()

        txtLandLine1.Text = tblGovernor.tblContact.LandLine1
        txtLandline2.Text = tblGovernor.tblContact.LandLine2
        txtMobile1.Text = tblGovernor.tblContact.Mobile1
        txtEmail.Text = tblGovernor.tblContact.Email
        txtWorkEmail.Text = tblGovernor.WorkEmail
        TortenixName1.Populate( _
            tblGovernor.tblContact.Title, _
            tblGovernor.tblContact.FirstName, _
            tblGovernor.tblContact.MiddleName, _
            tblGovernor.tblContact.LastName)

        txtAddress.Populate( _
            tblGovernor.tblContact.AddressLine1, _
            tblGovernor.tblContact.AddressLine2, _
            tblGovernor.tblContact.Town, _
            tblGovernor.tblContact.County, _
            tblGovernor.tblContact.Country, _
            tblGovernor.tblContact.PostCode)

        txtNotes.RTFText = tblGovernor.tblContact.Notes

        'Details tab
        txtNINo.Text = tblGovernor.NINumber
        chkDisability.Checked = tblGovernor.RegisteredDisabled
        txtDisabilityNo.Text = tblGovernor.DisabilityNumber
        chkImpairment.Checked = tblGovernor.Impairment
        txtDisability.Text = tblGovernor.Disability

        ' A Gender other than "M" or "F" leaves both radio buttons as they were.
        Select Case tblGovernor.Gender
            Case "M"
                rdoMale.Checked = True
            Case "F"
                rdoFemale.Checked = True
        End Select

        ' When there is no ethnic group, the combo is still moved to its first row (if it has
        ' any), but the checkbox is cleared and the combo hidden. UpdateData then stores Nothing.
        If Not tblGovernor.EthnicGroup.HasValue Then
            If cbxEthnicGroup.Rows.Count <> 0 Then cbxEthnicGroup.SelectedRow = cbxEthnicGroup.Rows(0)
            chkEthnicGroup.Checked = False
            cbxEthnicGroup.Visible = False
        Else
            cbxEthnicGroup.Value = tblGovernor.EthnicGroup
            chkEthnicGroup.Checked = True
            cbxEthnicGroup.Visible = True
        End If


        'Set the control to null if required
        If Not tblGovernor.tblContact.DOB.HasValue Then
            dtpDOB.Checked = False
        Else
            dtpDOB.Value = tblGovernor.tblContact.DOB.Value.Date
            dtpDOB.Checked = True
        End If

        '----------
        'Resource detail
        '----------
        txtOccupation.Text = tblGovernor.Occupation
        txtDBSCheckRef.Text = tblGovernor.tblContact.DBSCheckRef
        ' The DBS dates use the same rule: a checked picker means a value is present.
        If tblGovernor.tblContact.DBSCheck.HasValue Then
            dtpDBSCheck.Value = tblGovernor.tblContact.DBSCheck.Value
            dtpDBSCheck.Checked = True
        Else : dtpDBSCheck.Checked = False
        End If

        If tblGovernor.tblContact.DBSCheckSubmit.HasValue Then
            dtpDBSCheckSubmitted.Value = tblGovernor.tblContact.DBSCheckSubmit.Value
            dtpDBSCheckSubmitted.Checked = True
        Else : dtpDBSCheckSubmitted.Checked = False
        End If
        'End Resource Detail

        'Populate the committees grid
        Using oCommittee As New Committee(ConnectionKey)
            ' The committees grid is queried by the governor key through the Committee object.
            bsCommittees.DataSource = oCommittee.GetCommitteesByContact(tblGovernor.Governor)
        End Using

        ' Overrides whatever the change handlers set while the controls were filled. The result is
        ' False for a loaded or new record and True for a contact being converted.
        Me.Modified = Me.ConvertFromContact

    End Sub

    ''' <summary>
    ''' The reverse of DisplayData: copies the control values back into tblGovernor and its
    ''' tblContact.
    ''' </summary>
    Public Overrides Sub UpdateData()

        tblGovernor.tblContact.AddressLine1 = txtAddress.AddressLine1
        tblGovernor.tblContact.AddressLine2 = txtAddress.AddressLine2
        tblGovernor.tblContact.Town = txtAddress.Town
        tblGovernor.tblContact.County = txtAddress.County
        tblGovernor.tblContact.Country = txtAddress.Country
        tblGovernor.tblContact.PostCode = txtAddress.PostCode

        tblGovernor.tblContact.LandLine1 = txtLandLine1.Text
        tblGovernor.tblContact.LandLine2 = txtLandline2.Text
        tblGovernor.tblContact.Mobile1 = txtMobile1.Text
        tblGovernor.tblContact.Email = txtEmail.Text
        tblGovernor.WorkEmail = txtWorkEmail.Text

        tblGovernor.tblContact.Title = TortenixName1.Title
        tblGovernor.tblContact.FirstName = TortenixName1.FirstName
        tblGovernor.tblContact.MiddleName = TortenixName1.MiddleName
        tblGovernor.tblContact.LastName = TortenixName1.LastName

        tblGovernor.tblContact.Notes = Me.txtNotes.RTFText


        tblGovernor.NINumber = txtNINo.Text

        tblGovernor.RegisteredDisabled = chkDisability.Checked
        ' Disability details are kept only while the disability box is checked. Otherwise they are
        ' cleared, so hidden fields are not saved.
        If chkDisability.Checked Then
            tblGovernor.DisabilityNumber = txtDisabilityNo.Text
            tblGovernor.Impairment = chkImpairment.Checked
            tblGovernor.Disability = txtDisability.Text
        Else
            tblGovernor.DisabilityNumber = ""
            tblGovernor.Impairment = False
            tblGovernor.Disability = ""
        End If

        ' If neither radio button is checked, the stored Gender is left unchanged.
        If rdoMale.Checked Then
            tblGovernor.Gender = "M"
        ElseIf rdoFemale.Checked Then
            tblGovernor.Gender = "F"
        End If

        If chkEthnicGroup.Checked Then
            tblGovernor.EthnicGroup = cbxEthnicGroup.Value
        Else
            tblGovernor.EthnicGroup = Nothing
        End If



        'set date only
        If dtpDOB.Checked Then
            ' Passing through a short date string drops the time, so only the date is stored.
            tblGovernor.tblContact.DOB = dtpDOB.Value.ToShortDateString
        Else
            tblGovernor.tblContact.DOB = Nothing
        End If

        '----------
        'Resource detail
        '----------
        tblGovernor.Occupation = txtOccupation.Text
        tblGovernor.tblContact.DBSCheckRef = txtDBSCheckRef.Text
        ' Unlike DOB, the DBS dates keep the picker's full value.
        If dtpDBSCheck.Checked Then
            tblGovernor.tblContact.DBSCheck = dtpDBSCheck.Value
        Else : tblGovernor.tblContact.DBSCheck = Nothing
        End If
        If dtpDBSCheckSubmitted.Checked Then
            tblGovernor.tblContact.DBSCheckSubmit = dtpDBSCheckSubmitted.Value
        Else : tblGovernor.tblContact.DBSCheckSubmit = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Loads appointments once per record. The flag stops repeated tab switches from reloading the
    ''' control.
    ''' </summary>
    Private Sub showAppointment()
        If Not TortenixGovAppointment1 Is Nothing Then
            If Not AppointmentDisplayed Then
                TortenixGovAppointment1.DisplayGovernors(tblGovernor.Governor)
                AppointmentDisplayed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each case hides the ribbon tabs of the other sections and shows its own. Detail and Meetings
    ''' show none. Child controls are loaded on their first selection.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) _
        Handles tabDetail.SelectedTabChanged

        Select Case e.Tab.Key

            Case "Detail"

                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("DisclosureDocuments", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Application", "Home")


            Case "Appointment"
                Call showAppointment()
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("DisclosureDocuments", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Application", "Home")
                ShowRibbonTab("Appointment", True)

            Case "Notes"
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("DisclosureDocuments", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Application", "Home")
                ShowRibbonTab("Notes", True)

            Case "DisclosureDocuments"
                showDisclosureDocuments()
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Application", "Home")
                ShowRibbonTab("DisclosureDocuments", True)

            ' Meetings has no ribbon tab of its own, so all five are hidden.
            Case "Meetings"
                showMeetings()
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("DisclosureDocuments", "Home")
                HideRibbonTab("Application", "Home")

            Case "Application"
                showApplications()
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("DisclosureDocuments", "Home")
                ShowRibbonTab("Application", True)

            Case "Correspondence"
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("DisclosureDocuments", "Home")
                HideRibbonTab("Application", "Home")
                ShowRibbonTab("Correspondence", True)

        End Select

    End Sub

    ''' <summary>
    ''' Offers the tool click to each child in turn, and the first one to return True has handled
    ''' it. False tells the caller that no child took the click.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        If txtNotes.RibbonToolClick(e) Then Return True

        If TortenixGovAppointment1.RibbonToolClick(e) Then Return True

        If TortenixCustomerNotes1.RibbonToolClick(e) Then Return True

        If TortenixGovDisclosureDoc1.RibbonToolClick(e) Then Return True

        If TortenixGovApplication1.RibbonToolClick(e) Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Shows the disability detail fields only while the box is checked. The same event is also
    ''' wired to FormDataChanged in New.
    ''' </summary>
    Public Sub chkDisability_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDisability.CheckedChanged
        If chkDisability.Checked Then
            lblDisabilityNo.Visible = True
            txtDisabilityNo.Visible = True
            lblImpairment.Visible = True
            chkImpairment.Visible = True
            lblDisability.Visible = True
            txtDisability.Visible = True
        Else
            lblDisabilityNo.Visible = False
            txtDisabilityNo.Visible = False
            lblImpairment.Visible = False
            chkImpairment.Visible = False
            lblDisability.Visible = False
            txtDisability.Visible = False
        End If
    End Sub

    Private DisclosureDocumentsDisplayed As Boolean

    ''' <summary>
    ''' Loads disclosure documents once per record, and marks them so UpdateOK will save them.
    ''' </summary>
    Private Sub showDisclosureDocuments()
        If Not DisclosureDocumentsDisplayed Then
            TortenixGovDisclosureDoc1.Display(tblGovernor.Governor)
            DisclosureDocumentsDisplayed = True
        End If
    End Sub

    Private NumberEntered As Boolean

    Private MeetingDisplayed As Boolean

    ''' <summary>
    ''' Loads meetings once per record, and marks them so UpdateOK will save them.
    ''' </summary>
    Private Sub showMeetings()
        If Not MeetingDisplayed Then
            TortenixGovMeeting1.DisplayGovernor(tblGovernor.Governor)
            MeetingDisplayed = True
        End If
    End Sub

    Private ApplicationsDisplayed As Boolean

    ''' <summary>
    ''' Loads applications once per record, and marks them so UpdateOK will save them.
    ''' </summary>
    Private Sub showApplications()
        If Not ApplicationsDisplayed Then
            TortenixGovApplication1.Display(tblGovernor.Governor)
            ApplicationsDisplayed = True
        End If
    End Sub


    ''' <summary>
    ''' Cancelling Validating keeps focus in the box until the number passes the check. The same
    ''' applies to the two handlers below.
    ''' </summary>
    Private Sub txtLandLine1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLandLine1.Validating
        If Not ValidHomeTelNoCheck(txtLandLine1.Text) Then e.Cancel = True
    End Sub

    Private Sub txtLandLine2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLandline2.Validating
        If Not ValidHomeTelNoCheck(txtLandline2.Text) Then e.Cancel = True
    End Sub

    Private Sub txtMobTelNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMobile1.Validating
        If Not ValidMobTelNoCheck(txtMobile1.Text) Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Adding or changing a note marks the form as needing a save.
    ''' </summary>
    Private Sub TortenixCustomerNotes1_NoteAddedOrChanged() Handles TortenixCustomerNotes1.NoteAddedOrChanged
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' The checkbox alone controls whether the combo is visible.
    ''' </summary>
    Private Sub chkEthnicGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEthnicGroup.CheckedChanged
        cbxEthnicGroup.Visible = chkEthnicGroup.Checked
    End Sub

    ''' <summary>
    ''' InitialiseFunction runs only at run time, not in the designer.
    ''' </summary>
    Private Sub frmGovernor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then InitialiseFunction()
    End Sub


End Class
