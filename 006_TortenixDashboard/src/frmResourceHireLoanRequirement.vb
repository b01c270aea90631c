' A modal dialog that records one resource hire or loan agreement for a pupil, a payer or another
' hirer. A single-letter hire type in m_HireType decides what is shown and saved. One Display
' overload reloads an existing record through the ResourceHireLoan data layer and the other starts
' a new record; both then call ShowDialog. The hire type comes from optHireType, or from chkPupil
' switching between "S" and "X", and DefineNewHireLayout uses it to set which panels and fields
' are visible. Pupil and payer picks come back from frmSearch and are kept as Tag objects on the
' name text boxes, which UpdateOK reads when it validates, copies the fields into
' m_tblResourceHireLoan and saves.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.Insight

Public Class frmResourceHireLoanRequirement
    Inherits frmInputBase

    ''' <summary>
    ''' Holds the ID of the payer from the most recent search result. Searchfrm_SearchComplete sets
    ''' it whenever a payer row comes back.
    ''' </summary>
    Private m_Debtor As Guid
    Private m_LastReturnDate As Date

    ''' <summary>
    ''' Single-letter hire type copied from optHireType, or switched between "S" and "X" by
    ''' chkPupil. DefineNewHireLayout and UpdateOK branch on "O", "P", "X", "S", "C", "G" and "T".
    ''' </summary>
    Private m_HireType As String
    Private m_Amending As Boolean
    Private m_Initialised As Boolean = False
    ''' <summary>
    ''' Lookup list handed in by the editing Display overload.
    ''' </summary>
    Private m_DashboardView As System.ComponentModel.BindingList(Of Tortenix.DataObject.dtoResourceLookup)
    ''' <summary>
    ''' Set to True by the parameterless Display, which is the new-record path.
    ''' </summary>
    Dim StandAlone As Boolean = False

    ''' <summary>
    ''' Record that the dialog edits. Either Display overload sets it, and it must be set before
    ''' UpdateOK writes the form values into it.
    ''' </summary>
    Private m_tblResourceHireLoan As tblResourceHireLoan
    Private tblResourceHireLoanList As System.ComponentModel.BindingList(Of tblResourceHireLoan)

    Public Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum

    ''' <summary>
    ''' Key that identifies this form to the frmInputBase base class.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceRequirement"
    End Sub

    ''' <summary>
    ''' The lookups fill the combos before AddHandlers runs, so any value changes caused by loading
    ''' the lists do not set Modified.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ComboLookup.LookupBillingType(cbxBillingType, "TA")
        ComboLookup.LookupActivityRate(cbxActivityRate, "H", False)
        ComboLookup.LookupRemission(cbxRemission)
        ComboLookup.LookupSubsidy(cbxSubsidy)

        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupResourceGroup(cbxResourceGroup)

        ' The teacher combo stays hidden until chkTeacher is ticked. chkTeacher_CheckedChanged
        ' ties its visibility to the tick box.
        cbxTeacher.Visible = False

        ' The start date defaults to today with no time part, so the termination check in UpdateOK
        ' compares whole days.
        dtpAgreementStarts.Value = Now.Date

        AddHandlers()
    End Sub

    ''' <summary>
    ''' Shared handler for every control that AddHandlers wires up, so any edit marks the form as
    ''' changed.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub

    Private Sub PopulateForm()

    End Sub

    ''' <summary>
    ''' Sends value changes from the main input controls to FormDataChanged. Teacher selection has
    ''' its own handler further down.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler cbxHirer.ValueChanged, AddressOf FormDataChanged
        AddHandler optIsHire.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxRemission.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSubsidy.ValueChanged, AddressOf FormDataChanged
        AddHandler chkRemission.CheckedValueChanged, AddressOf FormDataChanged
        AddHandler chkSubsidy.CheckedValueChanged, AddressOf FormDataChanged
        AddHandler dtpAgreementStarts.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpTermination.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpSignedAgreement.ValueChanged, AddressOf FormDataChanged
        AddHandler txtHireLoanNotes.TextChanged, AddressOf FormDataChanged
        AddHandler cbxResourceGroup.ValueChanged, AddressOf FormDataChanged

        AddHandler txtQuantity.ValueChanged, AddressOf FormDataChanged

    End Sub


    ''' <summary>
    ''' Editing entry point. Only HireID is read from the argument; the record itself is fetched
    ''' again from the database before the dialog opens.
    ''' </summary>
    Public Overloads Sub Display(tblResourceHireLoan As Tortenix.DataObject.Models.tblResourceHireLoan, LKView As ComponentModel.BindingList(Of dtoResourceLookup))

        m_DashboardView = LKView

        Using dal As New ResourceHireLoan(Common.ConnectionKey)
            m_tblResourceHireLoan = dal.GetResourceHireLoan(tblResourceHireLoan.HireID)
        End Using

        ' New is hidden and SaveAndNew is disabled, so each dialog session deals with a single
        ' record.
        SetToolVisibility("New", False)
        SetToolDisabled("SaveAndNew")

        PopulateForm()

        ' Modified is cleared after loading so the dialog opens with no pending changes.
        ' ShowDialog blocks until the form closes.
        Modified = False
        ' Display
        ShowDialog()

    End Sub

    ''' <summary>
    ''' New-record entry point. It creates an empty record and starts tracking on it before UpdateOK
    ''' assigns any field.
    ''' </summary>
    Public Overloads Sub Display()

        m_tblResourceHireLoan = New tblResourceHireLoan
        m_tblResourceHireLoan.StartTrackingAll()

        ' Only the new-record path makes the hire type selectable.
        optHireType.Enabled = True

        SetToolVisibility("New", False)
        SetToolDisabled("SaveAndNew")

        ' If no hire type has been picked yet, m_HireType matches no case and the designer layout
        ' stays as it is.
        DefineNewHireLayout()

        m_Amending = False

        StandAlone = True
        ' Display
        ShowDialog()

    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure shows a message and returns False. Nothing is
    ''' copied into m_tblResourceHireLoan until every check passes, so a failed check leaves the
    ''' record untouched.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean


        ' Check form data
        ' hire Type
        If (m_HireType = "P" Or m_HireType = "X") And txtPupilName.Text = "" Then
            ' Hire types "P" and "X" need a pupil chosen through the search, because the pupil ID
            ' is read from txtPupilName.Tag further down.
            CoreFunctions.ShowErrorMessage("Please select the pupil", "Resource Hire / Loan")
            Return False

        End If

        ' Only type "P" has a payer. Its ID comes from txtPayerName.Tag.
        If (m_HireType = "P") And txtPayerName.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please select the payer", "Resource Hire / Loan")
            Return False

        End If


        ' The termination date is optional. For example, a start on day 10 with termination on day
        ' 9 is rejected, while the same day passes because the test is strictly less-than.
        If dtpTermination.Value IsNot Nothing Then
            If dtpTermination.Value < dtpAgreementStarts.Value Then
                CoreFunctions.ShowErrorMessage("Termination date must be after Agreement Start date", "Resource Hire / Loan")
                Return False
            End If
        End If

        ' if it's a hire, then check that the activity rate and billing type are populated
        If optIsHire.Value = True Then
            ' Charge, billing type, remission and subsidy are required only when the agreement is
            ' a hire and not a loan.
            If cbxActivityRate.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select a Charge", "Resource Hire / Loan")
                Return False
            End If

            If cbxBillingType.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select a Billing Type", "Resource Hire / Loan")
                Return False
            End If

            ' if remission is true then remission must have a value
            If chkRemission.Checked Then
                If cbxRemission.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a remission", "Resource Hire / Loan")
                    Return False
                End If

            End If

            ' if subsidy is true then subsidy must have a value
            If chkSubsidy.Checked Then
                If cbxSubsidy.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a subsidy", "Resource Hire / Loan")
                    Return False
                End If
            End If

        End If

        ' These are the lookup rows stored by Searchfrm_SearchComplete. Either can be Nothing if
        ' no search was made, so they are read only in branches whose checks above require a name.
        Dim dtPupil As dtoPupilLookup = txtPupilName.Tag
        Dim dtPupilPayer As dtoDebtorLookup = txtPayerName.Tag

        With m_tblResourceHireLoan

            ' "X" records the pupil separately, because its ContactID is the school chosen in
            ' cbxHirer.
            If m_HireType = "X" Then .PupilID = dtPupil.ID
            ' A debtor is stored only for a "P" hire; a "P" loan keeps whatever Debtor the record
            ' already had.
            If m_HireType = "P" And optIsHire.Value = True Then

                .Debtor = dtPupilPayer.ID
            End If

            .HireType = m_HireType
            .DateOfAgreement = dtpAgreementStarts.Value
            .HireNotes = txtHireLoanNotes.Text

            .DateSignedHireAgreement = If(dtpSignedAgreement.Value Is Nothing, Nothing, dtpSignedAgreement.Value)

            ' ContactID comes from the pupil for "P" and from cbxHirer for every other listed
            ' type. The teacher is saved only when chkTeacher is ticked. "C", "G" and "T" are
            ' always saved as loans, and "T" never has a teacher. "O" has no case, so its
            ' ContactID, TeacherID and IsHire keep their existing values.
            Select Case .HireType

                Case "P"
                    If chkTeacher.Checked Then
                        .TeacherID = cbxTeacher.Value

                    Else
                        .TeacherID = Nothing
                    End If
                    .IsHire = optIsHire.Value

                    .ContactID = dtPupil.ID


                Case "X"

                    If chkTeacher.Checked Then
                        .TeacherID = cbxTeacher.Value
                    Else
                        .TeacherID = Nothing
                    End If

                    .ContactID = cbxHirer.Value
                    .IsHire = optIsHire.Value

                Case "S"
                    .ContactID = cbxHirer.Value
                    .IsHire = optIsHire.Value

                    If chkTeacher.Checked Then
                        .TeacherID = cbxTeacher.Value
                    Else
                        .TeacherID = Nothing
                    End If

                Case "G", "C"
                    .ContactID = cbxHirer.Value

                    If chkTeacher.Checked Then
                        .TeacherID = cbxTeacher.Value
                    Else
                        .TeacherID = Nothing
                    End If
                    .IsHire = False

                Case "T"
                    .ContactID = cbxHirer.Value
                    .TeacherID = Nothing
                    .IsHire = False
            End Select

        End With

        ' For hires, the billing type record is looked up from the record's own BillingType
        ' property and passed to CheckHireDetail. The remission value is passed only when the
        ' remission box is ticked.
        If m_tblResourceHireLoan.IsHire Then
            Dim tblBillingType As New tblBillingType

            Using dal As New BillingType(Common.ConnectionKey)
                tblBillingType = dal.GetBillingType(m_tblResourceHireLoan.BillingType)
            End Using

            Using dal As New Resource(Common.ConnectionKey)
                If chkRemission.Checked Then
                    dal.CheckHireDetail(m_tblResourceHireLoan, tblBillingType.BillingType, cbxRemission.Value)
                Else
                    dal.CheckHireDetail(m_tblResourceHireLoan, tblBillingType.BillingType, Nothing)
                End If
            End Using
        End If


        ' Update database

        Using dal As New ResourceHireLoan(Common.ConnectionKey)
            ' UpdateContext comes from the base form and goes to the data layer together with the
            ' filled record.
            dal.UpdateResourceHireLoan(UpdateContext, m_tblResourceHireLoan)
        End Using

        ' Modified is cleared only after a successful save, so a failed validation leaves the form
        ' flagged as changed.
        Modified = False

        Return True

    End Function

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Return False

    End Function

    ''' <summary>
    ''' The result does not come back from Display. It arrives later through the SearchCompleted
    ''' event, which Searchfrm_SearchComplete handles.
    ''' </summary>
    Private Sub btnFindPayer_Click(sender As Object, e As EventArgs) Handles btnFindPayer.Click

        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)

    End Sub

    Private Sub btnFindPupil_Click(sender As Object, e As EventArgs) Handles btnFindPupil.Click

        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        ' For "P" the search offers pupil and payer together, so one search can fill both tags.
        ' Other types search pupils only.
        If m_HireType = "P" Then
            Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)

        Else
            Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)

        End If

    End Sub


    ''' <summary>
    ''' Each argument is optional, and only the rows that are not Nothing replace the stored tag and
    ''' text. Modified is set even when both are Nothing.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(PupilLkRow As dtoPupilLookup, PupilPayerLKRow As dtoDebtorLookup)

        If PupilLkRow IsNot Nothing Then

            ' save the tag on the text box
            txtPupilName.Tag = PupilLkRow
            txtPupilName.Text = PupilLkRow.FirstName & " " & PupilLkRow.LastName

            ' The address parts are joined with CR/LF line breaks, so an empty part leaves a blank
            ' line in the box.
            txtPupilAddress.Text = PupilLkRow.AddressLine1 & vbCrLf & PupilLkRow.AddressLine2 & vbCrLf & PupilLkRow.Town & vbCrLf & PupilLkRow.County & vbCrLf & PupilLkRow.PostCode
        End If

        If PupilPayerLKRow IsNot Nothing Then

            ' save the tag on the text box
            txtPayerName.Tag = PupilPayerLKRow
            txtPayerAddress.Text = PupilPayerLKRow.AddressLine1 & vbCrLf & PupilPayerLKRow.AddressLine2 & vbCrLf & PupilPayerLKRow.Town & vbCrLf & PupilPayerLKRow.County & vbCrLf & PupilPayerLKRow.PostCode
            m_Debtor = PupilPayerLKRow.ID

            ' A payer that is not an individual shows its ContactName. An individual shows title,
            ' first name and last name.
            If PupilPayerLKRow.Individual = False Then
                txtPayerName.Text = PupilPayerLKRow.ContactName

            Else
                txtPayerName.Text = PupilPayerLKRow.ContactTitle + " " + PupilPayerLKRow.ContactFirstName + " " + PupilPayerLKRow.ContactLastName

            End If

        End If

        Modified = True
    End Sub

    ''' <summary>
    ''' Typed text that matches no list item does not count as a change.
    ''' </summary>
    Private Sub cbxActivityRate_ValueChanged(sender As Object, e As EventArgs)

        If Not cbxActivityRate.IsItemInList Then
            Exit Sub
        End If

        Modified = True
    End Sub
    Private Sub cbxRemission_ValueChanged(sender As Object, e As EventArgs)

        If Not cbxRemission.IsItemInList Then
            Exit Sub
        End If
        Modified = True

    End Sub
    ''' <summary>
    ''' Ticking subsidy is refused when the subsidy lookup has no rows: a message is shown and the
    ''' box is unticked again. This expects the combo's DataSource to be a DataView, and CType
    ''' throws if it is anything else.
    ''' </summary>
    Private Sub chkSubsidy_CheckedChanged(sender As Object, e As EventArgs)
        If chkSubsidy.Checked Then

            ' make sure that there are values in the datasource
            If CType(cbxSubsidy.DataSource, DataView).Count = 0 Then
                CoreFunctions.ShowErrorMessage("There are no Subsidy details defined", "Subsidy")
                chkSubsidy.Checked = False
            Else
                cbxSubsidy.Visible = True

            End If
        Else
            cbxSubsidy.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The remission combo is visible exactly while its tick box is checked.
    ''' </summary>
    Private Sub chkRemission_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemission.CheckedChanged
        cbxRemission.Visible = chkRemission.Checked
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Visible = chkTeacher.Checked

    End Sub
    ''' <summary>
    ''' As with the charge combo, free text that is not in the list does not mark the form modified.
    ''' </summary>
    Private Sub cbxTeacher_ValueChanged(sender As Object, e As EventArgs) Handles cbxTeacher.ValueChanged
        If Not cbxTeacher.IsItemInList Then
            Exit Sub
        End If

        Modified = True

    End Sub


    ''' <summary>
    ''' Ticking pupil turns a school hire "S" into "X", and unticking turns "X" back into "S". When
    ''' optHireType is disabled it is briefly enabled so its value can follow the new type, then
    ''' disabled again. When DefineNewHireLayout sets chkPupil and re-enters this handler, the type
    ''' already matches, so neither switch fires.
    ''' </summary>
    Private Sub chkPupil_CheckedChanged(sender As Object, e As EventArgs) Handles chkPupil.CheckedChanged

        If m_HireType = "S" Then
            If chkPupil.Checked Then
                m_HireType = "X"

                If optHireType.Enabled = False Then
                    optHireType.Enabled = True
                    optHireType.Value = m_HireType
                    optHireType.Enabled = False

                End If

            End If

        ElseIf m_HireType = "X" Then
            If chkPupil.Checked = False Then
                m_HireType = "S"

                If optHireType.Enabled = False Then
                    optHireType.Enabled = True
                    optHireType.Value = m_HireType
                    optHireType.Enabled = False

                End If

            End If

        End If

        ' Whatever the hire type, the pupil panel follows the tick box.
        If chkPupil.Checked Then
            pnlPupil.Visible = True
        Else
            pnlPupil.Visible = False
        End If

        Modified = True

    End Sub
    ''' <summary>
    ''' Sets visibility for each hire type. "O" and "P" show remission, subsidy and signed-agreement
    ''' fields. "X" and "S" load schools into cbxHirer and hide those fields. "C", "G" and "T" are
    ''' loans with optIsHire and billing hidden, and "T" also removes the teacher option. The hirer
    ''' lookup is reloaded each time a case runs, and setting optIsHire.Value fires
    ''' optIsHire_ValueChanged.
    ''' </summary>
    Private Sub DefineNewHireLayout()

        Select Case m_HireType

            Case "O"
                pnlPupil.Visible = False
                pnlPayer.Visible = False
                chkPupil.Visible = False
                chkPupil.Checked = False
                ' "O" keeps the current hire/loan choice, while the other types set it themselves.
                gbxHireDetails.Visible = optIsHire.Value
                lblActivityRate.Visible = True
                cbxActivityRate.Visible = True


                pnlHirer.Visible = False
                chkRemission.Visible = True
                chkSubsidy.Visible = True
                lblSignedAgreement.Visible = True
                dtpSignedAgreement.Visible = True
                optIsHire.Visible = True

                cbxRemission.Visible = False
                cbxSubsidy.Visible = False
                chkSubsidy.Checked = False
                chkRemission.Checked = False
                chkTeacher.Visible = True


            ' "P" forces a hire and fixes the pupil box ticked and hidden, so the pupil and payer
            ' panels are always shown.
            Case "P"

                optIsHire.Value = True
                chkPupil.Visible = False
                chkPupil.Checked = True

                pnlPupil.Visible = True
                pnlPayer.Visible = True


                gbxHireDetails.Visible = optIsHire.Value
                lblActivityRate.Visible = True
                cbxActivityRate.Visible = True

                pnlHirer.Visible = False

                chkRemission.Visible = True
                chkSubsidy.Visible = True
                lblSignedAgreement.Visible = True
                dtpSignedAgreement.Visible = True
                optIsHire.Visible = True

                cbxRemission.Visible = False
                cbxSubsidy.Visible = False
                chkSubsidy.Checked = False
                chkRemission.Checked = False
                chkTeacher.Visible = True


            Case "X"
                optIsHire.Value = True


                ComboLookup.LookupSchool(cbxHirer)
                lblActivityRate.Visible = True
                cbxActivityRate.Visible = True

                chkPupil.Visible = True
                chkPupil.Checked = True

                pnlPupil.Visible = True
                pnlPayer.Visible = False

                gbxHireDetails.Visible = optIsHire.Value
                pnlHirer.Visible = True

                lblHirer.Text = "School"
                chkRemission.Checked = False

                chkRemission.Visible = False
                cbxRemission.Visible = False

                chkSubsidy.Checked = False
                chkSubsidy.Visible = False
                cbxSubsidy.Visible = False

                lblSignedAgreement.Visible = False
                dtpSignedAgreement.Visible = False

                optIsHire.Visible = True
                chkTeacher.Visible = True

            Case "S"

                optIsHire.Value = True

                ComboLookup.LookupSchool(cbxHirer)
                lblActivityRate.Visible = True
                cbxActivityRate.Visible = True

                chkPupil.Visible = True
                chkPupil.Checked = False

                pnlPupil.Visible = False
                pnlPayer.Visible = False

                gbxHireDetails.Visible = optIsHire.Value
                pnlHirer.Visible = True

                lblHirer.Text = "School"
                chkRemission.Checked = False

                chkRemission.Visible = False
                cbxRemission.Visible = False

                chkSubsidy.Checked = False
                chkSubsidy.Visible = False
                cbxSubsidy.Visible = False

                lblSignedAgreement.Visible = False
                dtpSignedAgreement.Visible = False

                optIsHire.Visible = True
                chkTeacher.Visible = True

            ' The hire/loan option is hidden for this type, so the loan setting cannot be changed
            ' here. UpdateOK also saves IsHire as False.
            Case "C"
                optIsHire.Value = False

                ComboLookup.LookupCentre(cbxHirer)
                lblActivityRate.Visible = False
                cbxActivityRate.Visible = False

                chkPupil.Visible = False
                chkPupil.Checked = False

                pnlPupil.Visible = False
                pnlPayer.Visible = False
                gbxHireDetails.Visible = False

                lblHirer.Text = "Music Centre"
                pnlHirer.Visible = True

                chkRemission.Checked = False
                chkRemission.Visible = False
                chkSubsidy.Visible = False

                lblSignedAgreement.Visible = False
                dtpSignedAgreement.Visible = False

                optIsHire.Visible = False
                chkTeacher.Visible = True

                lblBillingType.Visible = False
                cbxBillingType.Visible = False

            Case "G"
                optIsHire.Value = False

                ComboLookup.LookupGroup(cbxHirer)
                lblActivityRate.Visible = False
                cbxActivityRate.Visible = False

                chkPupil.Visible = False
                chkPupil.Checked = False

                pnlPupil.Visible = False
                pnlPayer.Visible = False
                gbxHireDetails.Visible = False

                lblHirer.Text = "Group"
                pnlHirer.Visible = True

                chkRemission.Checked = False
                chkRemission.Visible = False
                chkSubsidy.Visible = False

                lblSignedAgreement.Visible = False
                dtpSignedAgreement.Visible = False

                optIsHire.Visible = False
                chkTeacher.Visible = True

                lblBillingType.Visible = False
                cbxBillingType.Visible = False

            Case "T"
                optIsHire.Value = False

                ComboLookup.LookupTeacher(cbxHirer)
                lblActivityRate.Visible = False
                cbxActivityRate.Visible = False

                chkPupil.Visible = False
                chkPupil.Checked = False

                pnlPupil.Visible = False
                pnlPayer.Visible = False
                gbxHireDetails.Visible = False

                lblHirer.Text = "Teacher"
                pnlHirer.Visible = True

                chkRemission.Checked = False
                chkRemission.Visible = False
                chkSubsidy.Visible = False

                lblSignedAgreement.Visible = False
                dtpSignedAgreement.Visible = False

                optIsHire.Visible = False
                chkTeacher.Visible = False
                chkTeacher.Checked = False
                cbxTeacher.Visible = False

                lblBillingType.Visible = False
                cbxBillingType.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' The hire details group and the billing type are shown only for hires. For "C", "G" and "T",
    ''' DefineNewHireLayout also hides billing directly.
    ''' </summary>
    Private Sub optIsHire_ValueChanged1(sender As Object, e As EventArgs) Handles optIsHire.ValueChanged


        ' check whether the hire is a loan or hire and enable/disable the visibility of certain controls
        gbxHireDetails.Visible = optIsHire.Value
        lblBillingType.Visible = optIsHire.Value
        cbxBillingType.Visible = optIsHire.Value

    End Sub
    Private Sub chkSubsidy_CheckedValueChanged(sender As Object, e As EventArgs) Handles chkSubsidy.CheckedValueChanged
        cbxSubsidy.Visible = chkSubsidy.Checked

    End Sub

    ''' <summary>
    ''' Any completed cell edit in the assignments grid marks the form modified.
    ''' </summary>
    Private Sub dgAssignments_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)

        Modified = True

    End Sub


    ''' <summary>
    ''' A return date earlier than the date the resource was provided cancels the edit. For example,
    ''' provided on day 5 and returned on day 4 is refused, while the same day passes. Clearing the
    ''' cell (DBNull) is always allowed.
    ''' </summary>
    Private Sub dgAssignments_BeforeCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs)

        If e.Cell.Column.Key = "DateReturned" Then
            Dim tblResourceHireLoanAssignment As tblResourceHireLoanAssignment = e.Cell.Row.ListObject
            If Not e.NewValue Is DBNull.Value Then
                If e.NewValue < tblResourceHireLoanAssignment.DateProvided Then
                    CoreFunctions.ShowErrorMessage("The return date cannot be prior to the provided date", "Resource Assignment")
                    e.Cancel = True
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Every change of hire type re-runs the layout. m_HireType must be updated first because
    ''' DefineNewHireLayout reads it.
    ''' </summary>
    Private Sub optHireType_ValueChanged(sender As Object, e As EventArgs) Handles optHireType.ValueChanged
        m_HireType = optHireType.Value

        DefineNewHireLayout()

    End Sub
End Class
