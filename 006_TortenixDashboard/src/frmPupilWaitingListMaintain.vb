' Edits one pupil waiting-list record in a form built on frmEditBase. The caller creates the form,
' which fills the fixed lookup combos and shows itself, and then calls Display with the record and
' a delegate. Display loads the pupil, payer and customer contacts and uses the customer contact's
' category to choose the centre or school layout. It then copies the record into the controls,
' applies the education parameters and attaches the change handlers as its last step. Edits, or a
' pupil or payer picked through frmSearch and passed to SearchCompleted, set Modified;
' ApplyChanges runs ValidEntry, writes the controls back into the record, invokes the caller's
' delegate and closes the form.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4

Public Class frmPupilWaitingListMaintain
    Inherits Tortenix.Dashboard.frmEditBase

    ''' <summary>
    ''' A new search form is put here on each Find click, and its SearchCompleted event is routed to
    ''' this form's SearchCompleted.
    ''' </summary>
    Private frmSearch As frmSearch
    ''' <summary>
    ''' Delegate passed to Display by the caller; ApplyChanges invokes it with no arguments after
    ''' the record has been updated.
    ''' </summary>
    Private m_dModified As System.Delegate

    Protected Overrides Sub SetFunctionKey()
        ' Default key only; Display replaces it with a centre or school key once the customer
        ' contact's category is known.
        m_FunctionKey = "PupilWaitingListMaintain"
    End Sub

    Public Sub New()
        MyBase.New()

        'This method is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupAssessment(cbxAssessment)
        ' These combos are filled once, before Display assigns values to them. The activity and
        ' customer combos are filled in Display instead, because their contents depend on whether
        ' the record belongs to a centre or a school.
        ComboLookup.LookupRemission(cbxRemission)
        ComboLookup.LookupSubsidy(cbxSubsidy)
        ComboLookup.LookupSubject(cbxSubject)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)
        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        'Populate the billing type combo
        ComboLookup.LookupBillingType(cbxBillingType)

        ' The form is shown as soon as it is built, so a record is loaded afterwards by calling
        ' Display on the visible form.
        Me.Show()

    End Sub

    ''' <summary>
    ''' Every input that feeds ApplyChanges is wired to FormDataChanged so that any edit sets
    ''' Modified. Display calls this only at its end, so the values it loads are not counted as
    ''' edits.
    ''' </summary>
    Private Sub HandlersAdd()

        AddHandler dtApplicationDate.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
        AddHandler txtPayerName.TextChanged, AddressOf FormDataChanged
        AddHandler cbxCustomer.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxRemission.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSubject.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivity.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivity.ValueChanged, AddressOf cbxActivity_ValueChanged
        AddHandler chkRemission.CheckedChanged, AddressOf FormDataChanged

        AddHandler dtStartDate.CheckedChanged, AddressOf FormDataChanged
        AddHandler dtStartDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtStartDate.Validating, AddressOf FormDataChanged
        AddHandler chkResourceGroup.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler chkTeacher.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged

        AddHandler chkSubsidy.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxSubsidy.ValueChanged, AddressOf FormDataChanged
        AddHandler chkAssessment.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
    End Sub

    ''' <summary>
    ''' Undoes HandlersAdd entry by entry, so a control added to one list needs the matching line in
    ''' the other. ApplyChanges calls it before reading the controls.
    ''' </summary>
    Private Sub HandlersRemove()

        RemoveHandler dtApplicationDate.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged

        RemoveHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
        RemoveHandler txtPayerName.TextChanged, AddressOf FormDataChanged
        RemoveHandler cbxCustomer.ValueChanged, AddressOf FormDataChanged

        RemoveHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged

        RemoveHandler cbxRemission.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxSubject.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxActivity.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxActivity.ValueChanged, AddressOf cbxActivity_ValueChanged
        RemoveHandler chkRemission.CheckedChanged, AddressOf FormDataChanged

        RemoveHandler dtStartDate.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler dtStartDate.ValueChanged, AddressOf FormDataChanged
        RemoveHandler dtStartDate.Validating, AddressOf FormDataChanged

        RemoveHandler chkResourceGroup.CheckedChanged, AddressOf FormDataChanged

        RemoveHandler txtNotes.TextChanged, AddressOf FormDataChanged
        RemoveHandler chkTeacher.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged

        RemoveHandler chkSubsidy.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler cbxSubsidy.ValueChanged, AddressOf FormDataChanged
        RemoveHandler chkAssessment.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
    End Sub

    ''' <summary>
    ''' The save path writes nothing unless ValidEntry passes. After that, the record is updated
    ''' first, then the caller's delegate runs, then the form closes, so the delegate sees the new
    ''' values.
    ''' </summary>
    Public Overrides Sub ApplyChanges()

        If ValidEntry() Then

            ' Remove any handlers so that we don't fire change events.
            HandlersRemove()
            ' Call the base function so any work there is done.
            MyBase.ApplyChanges()
            ' Update the Pupil Waiting List object.
            With tblPupilWaitingList

                ' These casts rely on ValidEntry having already required a customer, an activity
                ' rate and a subject.
                .Activity = CType(cbxActivity.Value, System.Guid)
                .ActivityRate = CType(cbxActivityRate.Value, System.Guid)
                ' m_Debtor holds either the payer from the loaded record or the one chosen in the
                ' last search, so a payer picked in frmSearch is saved here.
                .Debtor = m_Debtor
                ' SearchCompleted updates m_PupilId when a different pupil is chosen, so the pupil
                ' saved is the one shown on the form.
                .PupilID = m_PupilId

                .Subject = CType(cbxSubject.Value, System.Guid)
                .BillingType = CType(cbxBillingType.Value, System.Guid)
                ' An unchecked start date picker means no start date, and it is stored as Nothing
                ' rather than as the picker's current date.
                If dtStartDate.Checked = True Then
                    .StartDate = dtStartDate.Value.Date
                Else
                    .StartDate = Nothing
                End If

                .ApplicationDate = dtApplicationDate.Value.Date
                .ContactID = CType(cbxCustomer.Value, Guid)
                .ActivityRate = CType(cbxActivityRate.Value, Guid)

                ' Each optional field uses the same rule: its combo value is kept only while its
                ' tick box is checked, and the field is cleared otherwise, even if the combo still
                ' shows a selection.
                If chkTeacher.Checked Then
                    .TeacherID = cbxTeacher.Value
                Else
                    .TeacherID = Nothing
                End If

                If chkRemission.Checked Then
                    .Remission = cbxRemission.Value
                Else
                    .Remission = Nothing
                End If

                If chkSubsidy.Checked Then
                    .Subsidy = cbxSubsidy.Value
                Else
                    .Subsidy = Nothing
                End If

                .Activity = CType(cbxActivity.Value, Guid)
                .BillingType = CType(cbxBillingType.Value, Guid)

                ' optHire's value is stored as a string, and Display puts it back into optHire the
                ' same way.
                .ResourceSource = CType(optHire.Value, String)

                .Subject = CType(cbxSubject.Value, Guid)
                .Notes = txtNotes.Text

                If chkResourceGroup.Checked = True Then
                    .ResourceGroup = CType(cbxResourceGroup.Value, Nullable(Of Guid))
                Else
                    .ResourceGroup = Nothing
                End If
                ' Whenever a teacher is set, the teacher's name is fetched through the Teacher
                ' proxy, so the record carries the name as well as the ID.
                If .TeacherID IsNot Nothing Then

                    Using t As New Teacher(CoreV4.Common.ConnectionKey)
                        .TeacherName = t.GetTeacherName(.TeacherID.Value)
                    End Using
                End If

                If chkAssessment.Checked = True Then
                    .Assessment = CType(cbxAssessment.Value, Nullable(Of Guid))
                Else
                    .Assessment = Nothing
                End If

            End With
            ' Invoke the delegate passed in to the display process - this will update any data bindings for the form.
            Me.Invoke(m_dModified)
            ' Mark this form as not modified.
            Modified = False
            ' Close the form.
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' The record passed to Display; ApplyChanges writes the edited values back into it.
    ''' </summary>
    Dim tblPupilWaitingList As tblPupilWaitingList
    ''' <summary>
    ''' Payer and pupil IDs to be saved. Display sets them from the record, and SearchCompleted
    ''' replaces them when a new pupil or payer is picked.
    ''' </summary>
    Dim m_Debtor As System.Guid
    Dim m_PupilId As System.Guid
    ''' <summary>
    ''' Contacts read in Display only to fill the name and address boxes.
    ''' </summary>
    Dim m_tblPupilContact As tblContact
    Dim m_tblDebtorContact As tblContact

    Public Overloads Sub Display(ByVal PupilWaitingList As tblPupilWaitingList, ByVal dModified As System.Delegate)
        ' Get the tblContact for the PupilWaitingList object.
        Dim WaitingListContact As New tblContact
        ' The customer contact is fetched first and attached to the record, because its
        ' ContactCategory decides the layout here and the school checks in SearchCompleted and
        ' ValidEntry.
        Using oContact As New Contact(CoreV4.Common.ConnectionKey)
            WaitingListContact = oContact.GetContact(PupilWaitingList.ContactID)
        End Using
        ' Store the PupilwaitingList object.
        tblPupilWaitingList = PupilWaitingList
        tblPupilWaitingList.tblContact = WaitingListContact
        ' Store the debtor and pupil of the PupilwaitingList object.
        m_Debtor = tblPupilWaitingList.Debtor
        m_PupilId = tblPupilWaitingList.PupilID
        'Store the delegate.
        m_dModified = dModified
        'Get the Pupil and Debtor contact information.

        Using oData As New Contact(CoreV4.Common.ConnectionKey)
            ' The payer contact can be Nothing, and the name and address code below tests for that
            ' before using it.
            m_tblPupilContact = oData.GetContact(tblPupilWaitingList.PupilID)
            m_tblDebtorContact = oData.GetContact(tblPupilWaitingList.Debtor)

        End Using

        ' Setting the tick box also fires its Handles routine, which shows or hides the resource
        ' group combo to match.
        If tblPupilWaitingList.ResourceGroup Is Nothing Then
            chkResourceGroup.Checked = False
        Else
            chkResourceGroup.Checked = True
            cbxResourceGroup.Value = tblPupilWaitingList.ResourceGroup
        End If

        ' Declare variables to hold objects.
        Dim oPupilWaitingList As tblPupilWaitingList = PupilWaitingList

        ' ContactCategory is a flag set, so the Centre bit is masked out on its own. A category
        ' that holds Centre together with another flag still takes the centre layout, and any
        ' category without the bit takes the school layout.
        If (WaitingListContact.ContactCategory And (CoreV4.ContactCategoryEnum.Centre)) = CoreV4.ContactCategoryEnum.Centre Then
            ComboLookup.LookupActivity(cbxActivity, "T")
            m_FunctionKey = "AmendCentrePupilWaitingList"
            lblCustomer.Text = "Centre:"
            Me.Text = "Amend Waiting List for Centre Tuition"
            ComboLookup.LookupCentre(cbxCustomer)
            ' Subsidy is hidden for centres here, but the UseSubsidies check further down sets the
            ' tick box's visibility again, so that parameter decides in the end.
            chkSubsidy.Visible = False
        Else
            ComboLookup.LookupActivity(cbxActivity, "T")
            m_FunctionKey = "AmendSchoolPupilWaitingList"
            lblCustomer.Text = "School:"
            Me.Text = "Amend Waiting List for School Tuition"
            ComboLookup.LookupSchool(cbxCustomer)
            chkSubsidy.Visible = True
        End If

        ' Populate controls on the form.
        With oPupilWaitingList
            ' Setting the activity fires cbxActivity_ValueChanged through its Handles clause, and
            ' that routine may replace the subject with the activity's default.
            cbxActivity.Value = .Activity
            cbxActivityRate.Value = .ActivityRate
            cbxBillingType.Value = .BillingType
            dtApplicationDate.Value = .ApplicationDate
            cbxCustomer.Value = .ContactID
            txtNotes.Text = .Notes
            If Not m_tblDebtorContact Is Nothing Then
                txtPayerName.Text = m_tblDebtorContact.Title & " " & m_tblDebtorContact.FirstName & " " & m_tblDebtorContact.LastName
            End If
            ' The pupil name and address come from the pupil contact loaded above; a search
            ' replaces both later.
            txtPupilName.Text = m_tblPupilContact.FirstName & " " & m_tblPupilContact.LastName
            If .Remission IsNot Nothing Then
                chkRemission.Checked = True
                cbxRemission.Value = .Remission
                cbxRemission.Visible = True
            End If
            If .Assessment IsNot Nothing Then
                chkAssessment.Checked = True
                cbxAssessment.Value = .Assessment
                cbxAssessment.Visible = True
            End If
            If .Subsidy IsNot Nothing Then
                chkSubsidy.Checked = True
                cbxSubsidy.Value = .Subsidy
                cbxSubsidy.Visible = True
            End If
            optHire.Value = .ResourceSource
            ' A Nothing start date leaves the picker unchecked, and ApplyChanges reads that back
            ' as Nothing.
            If .StartDate Is Nothing Then
                dtStartDate.Checked = False
            Else
                dtStartDate.Checked = True
                dtStartDate.Value = .StartDate
            End If
            ' The subject is set after the activity, so the stored subject overrides any default
            ' that the activity handler applied above.
            cbxSubject.Value = .Subject
            If .TeacherID IsNot Nothing Then
                chkTeacher.Checked = True
                cbxTeacher.Value = .TeacherID
                cbxTeacher.Visible = True
            Else
                chkTeacher.Checked = False
                ' With no teacher, the combo is reset to 0 and hidden, and ApplyChanges will save
                ' Nothing because the tick box is clear.
                cbxTeacher.Value = 0
                cbxTeacher.Visible = False
            End If

            If Not m_tblPupilContact Is Nothing Then
                txtPupilAddress.Text = CoreV4.CoreFunctions.FormatAddress(m_tblPupilContact.AddressLine1, m_tblPupilContact.AddressLine2, m_tblPupilContact.Town, m_tblPupilContact.County, m_tblPupilContact.PostCode)
            End If

            If Not m_tblDebtorContact Is Nothing Then
                txtPayerAddress.Text = CoreV4.CoreFunctions.FormatAddress(m_tblDebtorContact.AddressLine1, m_tblDebtorContact.AddressLine2, m_tblDebtorContact.Town, m_tblDebtorContact.County, m_tblDebtorContact.PostCode)
            End If

        End With


        ' turn off subjects if not required


        Dim thisParameters = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)


        ' The parameters are applied after the record is loaded, so a feature that is switched off
        ' hides its controls even when the record holds a value for it. ApplyChanges still reads
        ' the tick box state of those hidden controls.
        If thisParameters.UseSubjects = True Then
            lblSubject.Visible = True
            cbxSubject.Visible = True
        Else
            lblSubject.Visible = False
            cbxSubject.Visible = False
        End If

        ' turn subsidies on/off depending on whether they are used
        If thisParameters.UseSubsidies = True Then
            chkSubsidy.Visible = True

        Else
            chkSubsidy.Visible = False
            cbxSubsidy.Visible = False

        End If

        ' turn  off remission field if not in use
        If thisParameters.UseRemissions = True Then
            chkRemission.Visible = True
        Else
            chkRemission.Visible = False
            cbxRemission.Visible = False
        End If

        ' Handlers are attached only now, after every control has been set, so loading the record
        ' does not mark the form modified.
        HandlersAdd()


    End Sub

    ' define delegate to receive result of search
    Private Delegate Sub dSearchComplete(ByVal PupilLKRow As DataRow, ByVal PupilPayerLKRow As DataRow)

    ''' <summary>
    ''' Receives the result of frmSearch. Either item may be Nothing; each item that is present
    ''' overwrites the matching ID and the name and address boxes. The form is marked modified at
    ''' the end in every case.
    ''' </summary>
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)

        If Not PupilLKItem Is Nothing Then

            ' When a pupil is returned, the payer ID is also read from the payer item here, so
            ' this branch uses both items.
            m_Debtor = PupilPayerLKItem.ID.Value

            m_PupilId = PupilLKItem.ID.Value

            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            Dim cAddress As New Text.StringBuilder

            ' Each part that is not empty is followed by CrLf. An address with only AddressLine1
            ' and PostCode therefore becomes two lines, and the last one also ends in a line
            ' break.
            If PupilLKItem.AddressLine1 <> "" Then
                cAddress.Append(PupilLKItem.AddressLine1 & ControlChars.CrLf)
            End If
            If PupilLKItem.AddressLine2 <> "" Then
                cAddress.Append(PupilLKItem.AddressLine2 & ControlChars.CrLf)
            End If
            If PupilLKItem.Town <> "" Then
                cAddress.Append(PupilLKItem.Town & ControlChars.CrLf)
            End If
            If PupilLKItem.County <> "" Then
                cAddress.Append(PupilLKItem.County & ControlChars.CrLf)
            End If
            If PupilLKItem.PostCode <> "" Then
                cAddress.Append(PupilLKItem.PostCode & ControlChars.CrLf)
            End If

            txtPupilAddress.Text = cAddress.ToString

            ' if this is a school waiting list get the pupils current school
            If (tblPupilWaitingList.tblContact.ContactCategory And CoreV4.ContactCategoryEnum.School) = CoreV4.ContactCategoryEnum.School Then


                ' get the pupils current school
                Using oPupil As New Pupil(CoreV4.Common.ConnectionKey)

                    ' On a school waiting list, the customer combo is moved to the pupil's current
                    ' school.
                    Dim tblPupil As tblPupil = oPupil.GetPupil(PupilLKItem.ID.Value)

                    Dim SchoolID As Nullable(Of Guid)

                    ' The last school in collection order whose start date is today or earlier
                    ' wins, so the result follows the order of tblPupilSchools. For example, of
                    ' two schools starting last year and next month, only last year's counts; a
                    ' pupil whose schools have all yet to start leaves the combo as it was.
                    For Each PupilSchool As Tortenix.DataObject.Models.tblPupilSchool In tblPupil.tblPupilSchools

                        If PupilSchool.StartDate <= Now.Date Then
                            SchoolID = PupilSchool.SchoolID
                        End If

                    Next
                    If SchoolID.HasValue Then
                        cbxCustomer.Value = SchoolID
                    End If

                End Using

            End If

        End If

        If Not PupilPayerLKItem Is Nothing Then

            ' When present, the payer item sets m_Debtor last, after any value set in the pupil
            ' branch above.
            m_Debtor = PupilPayerLKItem.ID.Value


            ' Payers that are not individuals show ContactName; individuals show title, first name
            ' and last name joined by spaces.
            If PupilPayerLKItem.Individual = False Then
                txtPayerName.Text = PupilPayerLKItem.ContactName
            Else
                txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            End If

            Dim cAddress As New Text.StringBuilder

            If PupilPayerLKItem.AddressLine1 <> "" Then
                cAddress.Append(PupilPayerLKItem.AddressLine1 & ControlChars.CrLf)
            End If
            If PupilPayerLKItem.AddressLine2 <> "" Then
                cAddress.Append(PupilPayerLKItem.AddressLine2 & ControlChars.CrLf)
            End If
            If PupilPayerLKItem.Town <> "" Then
                cAddress.Append(PupilPayerLKItem.Town & ControlChars.CrLf)
            End If
            If PupilPayerLKItem.County <> "" Then
                cAddress.Append(PupilPayerLKItem.County & ControlChars.CrLf)
            End If
            If PupilPayerLKItem.PostCode <> "" Then
                cAddress.Append(PupilPayerLKItem.PostCode & ControlChars.CrLf)
            End If

            txtPayerAddress.Text = cAddress.ToString

        End If


        ' Mark this form as modified.
        Modified = True

    End Sub
    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure, which shows one message and
    ''' returns False. The message about an existing lesson is only a warning and never blocks
    ''' saving.
    ''' </summary>
    Private Function ValidEntry() As Boolean

        'If they have tuition planned you must warn the user must amend this
        If tblPupilWaitingList.PupilTuitionID IsNot Nothing Then
            Call CoreV4.CoreFunctions.ShowErrorMessage("Note this application has already been added to a lesson - if you have changed anything that relates to the lesson you must also alter the details within the lesson", "Amending Application")
        End If

        ' Check the customer has been specified
        If cbxCustomer.Value Is Nothing Then
            ' The wording depends on the category of the customer contact attached in Display.
            If (tblPupilWaitingList.tblContact.ContactCategory And CoreV4.ContactCategoryEnum.School) = CoreV4.ContactCategoryEnum.School Then
                CoreV4.CoreFunctions.ShowErrorMessage("You must select the School", "Verify Entry")
            Else
                CoreV4.CoreFunctions.ShowErrorMessage("You must select the Music Centre", "Verify Entry")
            End If
            Return False
        End If

        ' Check that they have specified the correct activity
        If cbxActivityRate.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("You must select the charge for the Tuition", "Verify Entry")
            Return False
        End If
        ' Check the Assessment has been specified
        If chkAssessment.Checked And cbxAssessment.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("You must select the assessment", "Verify Entry")
            Return False
        End If

        ' Check a Subject has been selected
        If cbxSubject.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("You must select the Subject for the Pupil", "Verify Entry")
            Return False
        End If

        ' VB's And evaluates both sides, which does no harm here because both are plain tests; the
        ' check fails only when the box is ticked and no remission is selected.
        If chkRemission.Checked And cbxRemission.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("You have ticked the tuition remission box and must therefore select the Remission", "Verify Entry")
            Return False

        End If

        ' Check that they have specified the payer
        If m_Debtor = Nothing Then
            ' m_Debtor is a Guid, so comparing it with Nothing tests for the default value it
            ' keeps until a payer is loaded or chosen.
            CoreV4.CoreFunctions.ShowErrorMessage("You must specify a Payer in order to continue", "Payer Details")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Handles chkResourceGroup despite the routine's name, and keeps the resource group combo
    ''' visible only while the box is ticked.
    ''' </summary>
    Private Sub chkInstrumentGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResourceGroup.CheckedChanged

        cbxResourceGroup.Visible = chkResourceGroup.Checked

    End Sub

    Private Sub btnPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click

        ' A new search form is created on each click, and this form subscribes to its
        ' SearchCompleted event before showing it.
        frmSearch = New frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        Me.frmSearch.Display(frmSearch.SearchType.PupilPayer, False, False)

    End Sub

    Private Sub btnPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click

        'If not yet assigned to a lesson.
        If Not tblPupilWaitingList.PupilTuitionID Is Nothing Then
            ' Once the application is linked to tuition, the pupil cannot be changed and the click
            ' does nothing without a message; the payer can still be changed.
            Exit Sub
        End If

        frmSearch = New frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        Me.frmSearch.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)

    End Sub

    ''' <summary>
    ''' This routine and the tick box routines below only tie each combo's visibility to its box;
    ''' ApplyChanges decides whether the value is kept or dropped.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

        cbxTeacher.Visible = chkTeacher.Checked

    End Sub

    Private Sub chkRemission_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemission.CheckedChanged

        cbxRemission.Visible = chkRemission.Checked

    End Sub

    Private Sub chkAssessment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAssessment.CheckedChanged

        cbxAssessment.Visible = chkAssessment.Checked

    End Sub

    Private Sub chkSubsidy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubsidy.CheckedChanged

        cbxSubsidy.Visible = chkSubsidy.Checked

    End Sub

    ''' <summary>
    ''' Shared target for every change event wired in HandlersAdd; its EventArgs parameter also
    ''' accepts the CancelEventArgs raised by Validating.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Modified = True

    End Sub

    Private Sub cbxActivity_ValueChanged(sender As Object, e As EventArgs) Handles cbxActivity.ValueChanged
        ' IsItemInList makes sure only an activity from the list is fetched. The subject changes
        ' only when that activity has a default subject; otherwise the current subject stays.
        If cbxActivity.IsItemInList Then
            Dim ThisActivity As tblActivity = New tblActivity
            Using oData As New Activity(CoreV4.Common.ConnectionKey)
                ThisActivity = oData.GetActivity(CType(cbxActivity.Value, Guid))
            End Using
            If ThisActivity.DefaultSubject.HasValue Then
                cbxSubject.Value = ThisActivity.DefaultSubject
            End If
        End If
    End Sub
End Class
