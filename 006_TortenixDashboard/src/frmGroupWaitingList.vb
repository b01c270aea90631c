' Lets a user enter or amend one pupil's application to join a group's waiting list, including the
' payer, charge, remission, teacher, resource and payment details. It works in two modes. Display
' edits a record supplied by a caller and hands it back through WaitingListModified.
' NewApplication starts a blank record, opens the pupil search at once and saves through the data
' layer itself. Search results arrive in SearchCompleted, which writes the chosen pupil and payer
' IDs onto the shared record. UpdateData must run before UpdateOK, because UpdateOK acts only on
' the validity flag that UpdateData sets.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports System.Data.SqlServerCe
Imports Tortenix.IDataAccess
Imports System.Text

Public Class frmGroupWaitingList

    Private Delegate Sub dSearchComplete(ByVal PupilLKRow As DataRow, ByVal PupilPayerLKRow As DataRow)
    ''' <summary>
    ''' True after NewApplication and False after Display. UpdateOK uses it to choose between saving
    ''' to the database here and raising WaitingListModified and closing.
    ''' </summary>
    Dim StandAloneMode As Boolean

    Private m_CustomerType As String = ""
    ''' <summary>
    ''' Once NewApplication sets this it stays True for this form instance. DisplayApplication uses
    ''' it to choose between seeding the record from the combos and loading the controls from the
    ''' record.
    ''' </summary>
    Private isNewApplication As Boolean = False

    ''' <summary>
    ''' Display, NewApplication and ClearForm all reach AddHandlers, and this flag keeps the change
    ''' handlers from being attached again on later calls.
    ''' </summary>
    Private handlersAdded As Boolean = False
    ''' <summary>
    ''' The record being edited. Display, SearchCompleted, UpdateData and UpdateOK all share it, and
    ''' NewApplication replaces it with a fresh instance.
    ''' </summary>
    Private tblGroupWaitingList As tblGroupWaitingList
    ''' <summary>
    ''' ModifyActivityRate loads this from cbxGroup. UpdateData and ValidEntry read its Chargeable
    ''' flag, so ModifyActivityRate must have run before a save; DisplayApplication calls it at its
    ''' end.
    ''' </summary>
    Dim selectedGroup As tblGroup

    ''' <summary>
    ''' Set by UpdateData from ValidEntry and read by UpdateOK.
    ''' </summary>
    Private isValidEntry As Boolean

    ''' <summary>
    ''' optPaymentType.Value is cast to this enum and compared with it, so these numbers must match
    ''' the option set's values; OnAccount is 5, not 2.
    ''' </summary>
    Private Enum PaymentType
        Cash = 0
        Cheque = 1
        OnAccount = 5
    End Enum
    ''' <summary>
    ''' Raised only in Display mode, from UpdateOK, with the record already filled in by UpdateData.
    ''' </summary>
    Public Event WaitingListModified(ByVal tblGroupWaitingList As tblGroupWaitingList)


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterGroupWaitingList"
    End Sub

    ''' <summary>
    ''' The lookups are filled before the form is shown, so the combos already hold items when
    ''' DisplayApplication later sets their values.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ComboLookup.LookupRemission(cbxRemission)
        ComboLookup.LookupSubject(cbxSubject)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupActivityRate(cbxActivityRate, "G", False)
        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        ComboLookup.LookupGroup(cbxGroup)
        Show()
    End Sub

    ''' <summary>
    ''' The New and SaveAndNew tools are hidden because this mode closes after saving. Modified is
    ''' cleared after loading, and the handlers are attached only after that, so loading the
    ''' controls does not count as an edit.
    ''' </summary>
    Public Sub Display(ByVal GroupWaitingList As tblGroupWaitingList)
        StandAloneMode = False
        SetToolVisibility("New", False)
        SetToolVisibility("SaveAndNew", False)
        Me.tblGroupWaitingList = GroupWaitingList
        DisplayApplication()
        Modified = False
        AddHandlers()
    End Sub

    ''' <summary>
    ''' The fresh record is seeded from the current combo values by DisplayApplication. The search
    ''' then asks for both pupil and payer, and its result is delivered to SearchCompleted.
    ''' </summary>
    Public Sub NewApplication()
        isNewApplication = True
        StandAloneMode = True
        InitialiseFunction()
        tblGroupWaitingList = New tblGroupWaitingList
        DisplayApplication()

        Dim frmSearch As New frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
        AddHandlers()
    End Sub

    ''' <summary>
    ''' The payment controls start hidden with a total of 0, the same state the OnAccount choice
    ''' produces. After that the code either seeds a new record or loads an existing one.
    ''' </summary>
    Private Sub DisplayApplication()

        ' This is the default only; for an existing record ResourceSource overwrites it further
        ' down.
        optHire.CheckedIndex = 2
        txtChequeNo.Visible = False
        lblTotalPaid.Visible = False
        txtTotalPaid.Value = 0
        txtTotalPaid.Visible = False
        txtPayerName.Visible = True
        txtPayerAddress.Visible = True
        chkRemission.Visible = True
        cbxRemission.Visible = False

        ' A new record takes whatever group, activity rate and subject the combos currently show.
        If isNewApplication = True Then
            With tblGroupWaitingList
                .ActivityRate = cbxActivityRate.Value
                .GroupID = cbxGroup.Value
                .Subject = cbxSubject.Value
            End With
            txtPupilName.Text = ""
            txtPupilAddress.Text = ""
            txtPayerName.Text = ""
            txtPayerAddress.Text = ""
        Else
            ' The five address parts are always joined with CRLF, so an empty part leaves a blank
            ' line. For example, "A", "", "T", "C", "P" displays as A, blank, T, C, P.
            ' SearchCompleted, by contrast, skips empty parts.
            If tblGroupWaitingList.PupilID <> Guid.Empty Then
                Dim tblPupil As tblPupil
                Using Pupil As New Pupil(Common.ConnectionKey)
                    tblPupil = Pupil.GetPupil(tblGroupWaitingList.PupilID)
                End Using
                If Not tblPupil Is Nothing Then
                    txtPupilAddress.Text = tblPupil.tblContact.AddressLine1 & Chr(13) & Chr(10) _
                    & tblPupil.tblContact.AddressLine2 & Chr(13) & Chr(10) _
                    & tblPupil.tblContact.Town & Chr(13) & Chr(10) _
                    & tblPupil.tblContact.County & Chr(13) & Chr(10) _
                    & tblPupil.tblContact.PostCode

                    txtPupilName.Text = tblPupil.tblContact.FirstName & " " & tblPupil.tblContact.LastName
                Else
                    txtPupilAddress.Text = ""
                End If
            Else
                txtPupilAddress.Text = ""
            End If

            ' Same pattern as the pupil, but the payer's name also includes the contact title.
            If tblGroupWaitingList.Debtor <> Guid.Empty Then
                Dim tblPayer As tblDebtor
                Using Debtor As New Debtor(Common.ConnectionKey)
                    tblPayer = Debtor.GetDebtor(tblGroupWaitingList.Debtor)
                End Using

                If Not tblPayer Is Nothing Then
                    txtPayerName.Text = tblPayer.tblContactByDebtor.Title & " " & tblPayer.tblContactByDebtor.FirstName & " " & tblPayer.tblContactByDebtor.LastName
                    txtPayerAddress.Text = tblPayer.tblContactByDebtor.AddressLine1 & Chr(13) & Chr(10) _
                   & tblPayer.tblContactByDebtor.AddressLine2 & Chr(13) & Chr(10) _
                   & tblPayer.tblContactByDebtor.Town & Chr(13) & Chr(10) _
                   & tblPayer.tblContactByDebtor.County & Chr(13) & Chr(10) _
                   & tblPayer.tblContactByDebtor.PostCode

                Else
                    txtPayerName.Text = ""
                    txtPayerAddress.Text = ""
                End If
            Else
                txtPayerName.Text = ""
                txtPayerAddress.Text = ""
            End If


            ' On the first Display, setting the group here happens before the handlers are
            ' attached, so FormDataChangedGroup does not fire. ModifyActivityRate is called
            ' explicitly at the end instead.
            cbxGroup.Value = tblGroupWaitingList.GroupID
            cbxActivityRate.Value = tblGroupWaitingList.ActivityRate
            ' An unchecked date picker stands for "no start date", which matches how UpdateData
            ' writes StartDate back.
            If tblGroupWaitingList.StartDate.HasValue Then
                dtStartDate.Checked = True
                dtStartDate.Value = tblGroupWaitingList.StartDate.Value
            Else
                dtStartDate.Checked = False
            End If

            optHire.Value = tblGroupWaitingList.ResourceSource
            txtNotes.Text = tblGroupWaitingList.Notes
        End If

        ' This runs for new and existing records alike. A remission that is Nothing or Guid.Empty
        ' counts as none.
        If Not (tblGroupWaitingList.Remission Is Nothing OrElse CType(tblGroupWaitingList.Remission, Guid) = Guid.Empty) Then
            chkRemission.Checked = True
            cbxRemission.Value = tblGroupWaitingList.Remission
        Else
            chkRemission.Checked = False
        End If

        ' The subject controls appear only when the education parameters enable subjects.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseSubjects = True Then
            lblSubject.Visible = True
            cbxSubject.Visible = True
        Else
            lblSubject.Visible = False
            cbxSubject.Visible = False
        End If

        ' The remission checkbox follows the same UseSubjects setting, and hiding it also hides
        ' the remission combo.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseSubjects = True Then
            chkRemission.Visible = True
        Else
            chkRemission.Visible = False
            cbxRemission.Visible = False
        End If

        ' ModifyActivityRate runs after the loaded values are in place. For a chargeable group
        ' with a default, it replaces the loaded rate: a record with rate R1 in a group whose
        ' default is R2 shows R2.
        Modified = False
        ModifyActivityRate()

    End Sub

    Private Sub AddHandlers()
        If handlersAdded = False Then
            AddHandler dtApplicationDate.ValueChanged, AddressOf FormDataChanged
            AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
            AddHandler txtPayerName.TextChanged, AddressOf FormDataChanged
            AddHandler cbxGroup.ValueChanged, AddressOf FormDataChangedGroup
            AddHandler cbxRemission.ValueChanged, AddressOf FormDataChanged
            AddHandler chkRemission.CheckedChanged, AddressOf FormDataChanged

            AddHandler dtStartDate.CheckedChanged, AddressOf FormDataChanged
            AddHandler dtStartDate.ValueChanged, AddressOf FormDataChanged
            AddHandler dtStartDate.Validating, AddressOf FormDataChanged

            AddHandler optPaymentType.ValueChanged, AddressOf optPaymentType_ValueChanged
            AddHandler cbxRemission.ValueChanged, AddressOf FormDataChanged
            handlersAdded = True
        End If
    End Sub

    ''' <summary>
    ''' UpdateData stores ResourceGroup only while this box is ticked, so the combo is shown only
    ''' then.
    ''' </summary>
    Private Sub chkInstrumentGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkResourceGroup.CheckedChanged
        cbxResourceGroup.Visible = chkResourceGroup.Checked
    End Sub

    ''' <summary>
    ''' Cash shows the total. Cheque also shows the cheque number and clears it. OnAccount hides the
    ''' total and zeroes it, so PaidWithApplication is saved as 0. Every change marks the form
    ''' modified.
    ''' </summary>
    Private Sub optPaymentType_ValueChanged(sender As Object, e As EventArgs)
        Select Case CType(optPaymentType.Value, PaymentType)
            Case PaymentType.Cash
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
            Case PaymentType.Cheque
                txtChequeNo.Visible = True
                txtChequeNo.Text = ""
                lblTotalPaid.Visible = True
                txtTotalPaid.Visible = True
            Case PaymentType.OnAccount
                txtChequeNo.Visible = False
                lblTotalPaid.Visible = False
                txtTotalPaid.Value = 0
                txtTotalPaid.Visible = False
        End Select
        Modified = True
    End Sub

    ''' <summary>
    ''' This shares SearchCompleted with the pupil search; that method updates only the items that
    ''' are not Nothing.
    ''' </summary>
    Private Sub btnPayer_Click(sender As Object, e As EventArgs) Handles btnFindPayer.Click
        Dim frmSearch As New frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    ''' <summary>
    ''' The pupil can be changed only while the application has no GroupMemberID; otherwise the
    ''' click does nothing.
    ''' </summary>
    Private Sub btnPupil_Click(sender As Object, e As EventArgs) Handles btnFindPupil.Click
        If (tblGroupWaitingList.GroupMemberID Is Nothing) Then
            Dim frmSearch As New frmSearch
            AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
            frmSearch.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
        End If
    End Sub

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub

    ''' <summary>
    ''' A group change must reload selectedGroup, because the activity rate rules and validation
    ''' depend on it.
    ''' </summary>
    Private Sub FormDataChangedGroup(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
        ModifyActivityRate()
    End Sub

    ''' <summary>
    ''' Fetches the selected group and then picks one of three cases. If it is chargeable with a
    ''' default, the rate is shown and set to that default. If it is not chargeable, the rate is
    ''' hidden and its value left as it was. If it is chargeable with no default, the rate is
    ''' cleared and shown, so ValidEntry will demand a choice.
    ''' </summary>
    Private Sub ModifyActivityRate()
        Using oGroup As New Group(Common.ConnectionKey)
            selectedGroup = oGroup.GetGroup(cbxGroup.Value)
        End Using

        If selectedGroup.Chargeable And selectedGroup.DefaultActivityRate.HasValue Then
            cbxActivityRate.Visible = True
            cbxActivityRate.Value = selectedGroup.DefaultActivityRate
        ElseIf selectedGroup.Chargeable = False Then
            cbxActivityRate.Visible = False
        ElseIf selectedGroup.Chargeable And Not selectedGroup.DefaultActivityRate.HasValue Then
            cbxActivityRate.Value = Nothing
            cbxActivityRate.Visible = True
        End If
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Visible = chkTeacher.Checked
    End Sub

    Private Sub chkRemission_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemission.CheckedChanged
        cbxRemission.Visible = chkRemission.Checked
    End Sub
    ''' <summary>
    ''' Restarts the form as a new application and reports False if that throws.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            NewApplication()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Standalone mode processes and then saves the record through the data layer, using the form's
    ''' UpdateContext. Display mode writes nothing here; the caller receives the record through the
    ''' event. Returning False when validation failed stops the save.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If isValidEntry Then
            If StandAloneMode = True Then
                Using GroupWaitingList As New GroupWaitingList(Common.ConnectionKey)
                    GroupWaitingList.ProcessGroupWaitingList(tblGroupWaitingList)
                    GroupWaitingList.UpdateGroupWaiting(UpdateContext, tblGroupWaitingList)
                End Using
                Modified = False
            Else
                Modified = False

                RaiseEvent WaitingListModified(tblGroupWaitingList)
                Me.Close()
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Validates first. If validation fails, the record is left untouched.
    ''' </summary>
    Public Overrides Sub UpdateData()
        isValidEntry = ValidEntry()

        If isValidEntry Then
            With tblGroupWaitingList

                If dtStartDate.Checked Then
                    ' Only the date part is kept, so any time of day from the picker is dropped.
                    .StartDate = dtStartDate.Value.Date
                Else
                    .StartDate = Nothing
                End If

                .ApplicationDate = dtApplicationDate.Value.Date
                .GroupID = cbxGroup.Value
                ' For a group that is not chargeable, the record keeps its previous activity rate.
                If selectedGroup.Chargeable Then .ActivityRate = cbxActivityRate.Value

                If chkTeacher.Checked = True Then
                    .TeacherID = cbxTeacher.Value
                Else
                    .TeacherID = Nothing
                End If

                If chkRemission.Checked = True Then
                    .Remission = cbxRemission.Value
                Else
                    .Remission = Nothing
                End If

                .ResourceSource = optHire.Value
                .Subject = cbxSubject.Value
                .Notes = txtNotes.Text
                .PaymentType = optPaymentType.Value
                .ChequeNo = txtChequeNo.Text
                .PaymentNotes = txtPaymentNotes.Text
                .PaidWithApplication = txtTotalPaid.Value
                .BillingType = cbxBillingType.Value
                If chkResourceGroup.Checked = True Then
                    .ResourceGroup = cbxResourceGroup.Value
                Else
                    .ResourceGroup = Nothing
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Either argument may be Nothing, and only the item that is present updates the record and
    ''' display. Address parts are added only when non-empty, each followed by CRLF. For example,
    ''' "A", "", "T", "", "" gives "A" CRLF "T" CRLF.
    ''' </summary>
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)

        If Not (PupilLKItem Is Nothing) Then
            tblGroupWaitingList.PupilID = PupilLKItem.ID

            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            Dim sbAddress As New StringBuilder

            If PupilLKItem.AddressLine1 <> "" Then
                sbAddress.Append(PupilLKItem.AddressLine1 & Chr(13) & Chr(10))
            End If
            If PupilLKItem.AddressLine2 <> "" Then
                sbAddress.Append(PupilLKItem.AddressLine2 & Chr(13) & Chr(10))
            End If
            If PupilLKItem.Town <> "" Then
                sbAddress.Append(PupilLKItem.Town & Chr(13) & Chr(10))
            End If
            If PupilLKItem.County <> "" Then
                sbAddress.Append(PupilLKItem.County & Chr(13) & Chr(10))
            End If
            If PupilLKItem.PostCode <> "" Then
                sbAddress.Append(PupilLKItem.PostCode & Chr(13) & Chr(10))
            End If
            txtPupilAddress.Text = sbAddress.ToString

        End If

        If Not (PupilPayerLKItem Is Nothing) Then
            tblGroupWaitingList.Debtor = PupilPayerLKItem.ID

            txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName

            Dim sbPayerAddress As New StringBuilder

            If PupilPayerLKItem.AddressLine1 <> "" Then
                sbPayerAddress.Append(PupilPayerLKItem.AddressLine1 & Chr(13) & Chr(10))
            End If

            If PupilPayerLKItem.AddressLine2 <> "" Then
                sbPayerAddress.Append(PupilPayerLKItem.AddressLine2 & Chr(13) & Chr(10))
            End If

            If PupilPayerLKItem.Town <> "" Then
                sbPayerAddress.Append(PupilPayerLKItem.Town & Chr(13) & Chr(10))
            End If

            If PupilPayerLKItem.County <> "" Then
                sbPayerAddress.Append(PupilPayerLKItem.County & Chr(13) & Chr(10))
            End If

            If PupilPayerLKItem.PostCode <> "" Then
                sbPayerAddress.Append(PupilPayerLKItem.PostCode & Chr(13) & Chr(10))
            End If

            txtPayerAddress.Text = sbPayerAddress.ToString
        End If

        ' The form is marked modified even if both items were Nothing.
        Modified = True

    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows its message and returns False. An existing
    ''' group membership only triggers a warning and does not block saving.
    ''' </summary>
    Private Function ValidEntry() As Boolean
        If Not (tblGroupWaitingList.GroupMemberID Is Nothing) Then
            CoreFunctions.ShowErrorMessage("Note this application has already been added to a group - if you have changed anything that relates to the group membership you must also alter the details within the group membership", "Amending Application")
        End If

        If cbxGroup.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("You must select the Group", "Verify Entry")
            Return False
        End If


        ' This relies on selectedGroup from ModifyActivityRate: the charge is required only for
        ' chargeable groups.
        If cbxActivityRate.Value Is Nothing And selectedGroup.Chargeable Then
            CoreFunctions.ShowErrorMessage("You must select the charge for the group membership.", "Verify Entry")
            Return False
        End If

        If cbxSubject.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("You must select the Subject for the Pupil", "Verify Entry")
            Return False
        End If

        If chkRemission.Checked = True And cbxRemission.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("You have ticked the group remission box and must therefore select the Remission", "Verify Entry")
            Return False
        End If

        ' The payer is set only by loading a record or by a payer search result.
        If tblGroupWaitingList.Debtor = Nothing Then
            CoreFunctions.ShowErrorMessage("You must specify a Payer in order to continue", "Payer Details")
            Return False
        End If

        If CType(optPaymentType.Value, PaymentType) = PaymentType.Cheque Then
            If txtChequeNo.Text = "" Then
                CoreFunctions.ShowErrorMessage("You must specify a Cheque No in order to continue", "Payer Details")
                Return False
            End If
        End If

        ' A cheque with a number but a total of 0 fails here, with a cheque-specific message,
        ' before the general check below.
        If CType(optPaymentType.Value, PaymentType) = PaymentType.Cheque Then
            If txtChequeNo.Text <> "" Then
                If txtTotalPaid.Value = 0 Then
                    CoreFunctions.ShowErrorMessage("Please enter the paid amount for the cheque", "Total Paid")
                    Return False
                End If
            End If
        End If

        ' Cash and Cheque both need a non-zero paid amount, while OnAccount needs none. For
        ' example, Cash with a total of 0 fails here.
        If CType(optPaymentType.Value, PaymentType) <> PaymentType.OnAccount Then
            If txtTotalPaid.Value = 0 Then
                CoreFunctions.ShowErrorMessage("You have selected a payment type other than OnAccount but not entered a Paid Amount", "Verify Details")
                Return False
            End If
        End If

        Return True
    End Function
End Class
