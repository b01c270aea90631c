' Edits one group waiting-list record. Display copies the record and its pupil and payer contact
' details into the controls, then attaches change handlers so that later edits set Modified. The
' find buttons open a search form, whose SearchCompleted callback replaces the stored pupil and
' debtor Guids and redraws the names and addresses. ApplyChanges runs ValidEntry, writes the
' controls back into the record held since Display, invokes the caller's delegate so the
' originating screen can refresh, and closes the form. Display must run before ApplyChanges or the
' pupil search, because both read the record it stores.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports System.ComponentModel
Imports System.Text

Public Class frmGroupWaitingListMaintain

#Region " Form Loading "


    ''' <summary>
    ''' Gives the key used before Display runs; Display replaces it with "AmendGroupWaitingList".
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GroupWaitingListMaintain"
    End Sub

    'frmSearch
    Private frmSearch As frmSearch

    'Search Complete Delegate
    Private Delegate Sub dSearchComplete(ByVal PupilLKRow As DataRow, ByVal PupilPayerLKRow As DataRow)

    'modified object
    Private m_dModified As [Delegate]

    'tblGroupWaitingList
    Private tblGroupWaitingList As tblGroupWaitingList

    'ids
    Private m_Debtor As Guid
    ''' <summary>
    ''' Together with m_Debtor, starts as the record's value in Display and can be replaced by
    ''' SearchCompleted; ApplyChanges writes both back, and ValidEntry refuses an empty m_Debtor.
    ''' </summary>
    Private m_PupilId As Guid
    ''' <summary>
    ''' Loaded by Display only to show names and addresses; either can be Nothing, so every use
    ''' first checks for Nothing.
    ''' </summary>
    Private m_tblPupilContact As tblContact
    Private m_tblDebtorContact As tblContact

    '******************************************************************
    ' Constructor
    '******************************************************************
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ComboLookup.LookupRemission(cbxRemission)
        ' The lists are filled here, before Display assigns values to them; cbxGroup is the
        ' exception and is filled inside Display just before its value is set.
        ComboLookup.LookupSubject(cbxSubject)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupActivityRate(cbxActivityRate, "G", False)
        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        ComboLookup.LookupBillingType(cbxBillingType)

        ' show the form 
        Me.Show()

    End Sub

#End Region

#Region " Form Data Changed "

    ''' <summary>
    ''' Sends every listed control event to FormDataChanged. Display calls this last, so that
    ''' loading the record's values into the controls does not mark the form as modified.
    ''' dtStartDate is hooked on three events, including Validating.
    ''' </summary>
    Private Sub HandlersAdd()

        AddHandler dtApplicationDate.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
        AddHandler txtPayerName.TextChanged, AddressOf FormDataChanged
        AddHandler cbxGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxRemission.ValueChanged, AddressOf FormDataChanged

        AddHandler chkRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler dtStartDate.CheckedChanged, AddressOf FormDataChanged
        AddHandler dtStartDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtStartDate.Validating, AddressOf FormDataChanged

        AddHandler chkResourceGroup.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxResourceGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler chkTeacher.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged
        AddHandler optHire.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxSubject.ValueChanged, AddressOf FormDataChanged
        AddHandler txtNotes.ValueChanged, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' Must mirror HandlersAdd entry for entry, or a handler stays attached. ApplyChanges calls it
    ''' only after validation passes, so a rejected entry keeps change tracking active while the
    ''' user corrects it.
    ''' </summary>
    Private Sub HandlersRemove()

        RemoveHandler dtApplicationDate.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
        RemoveHandler txtPayerName.TextChanged, AddressOf FormDataChanged
        RemoveHandler cbxGroup.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged
        RemoveHandler cbxRemission.ValueChanged, AddressOf FormDataChanged

        RemoveHandler chkRemission.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler dtStartDate.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler dtStartDate.ValueChanged, AddressOf FormDataChanged
        RemoveHandler dtStartDate.Validating, AddressOf FormDataChanged

        RemoveHandler chkResourceGroup.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler cbxResourceGroup.ValueChanged, AddressOf FormDataChanged
        RemoveHandler chkTeacher.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged
        RemoveHandler optHire.ValueChanged, AddressOf FormDataChanged

        RemoveHandler cbxSubject.ValueChanged, AddressOf FormDataChanged
        RemoveHandler txtNotes.ValueChanged, AddressOf FormDataChanged

    End Sub

#End Region

#Region " Apply Changes "

    ''' <summary>
    ''' Returns with the record untouched when ValidEntry fails; otherwise writes every field,
    ''' notifies the caller and closes.
    ''' </summary>
    Public Overrides Sub ApplyChanges()

        ' Ensure that the form has no errors before saving
        If Not ValidEntry() Then Exit Sub

        'clear handler
        HandlersRemove()

        ' save entry
        With tblGroupWaitingList
            .ActivityRate = cbxActivityRate.Value
            .Debtor = m_Debtor
            .PupilID = m_PupilId

            .Subject = cbxSubject.Value

            ' An unticked start date clears the stored date rather than keeping the picker's
            ' value; .Date drops the time of day.
            If dtStartDate.Checked = True Then
                .StartDate = dtStartDate.Value.Date
            Else
                .StartDate = Nothing
            End If

            .ApplicationDate = dtApplicationDate.Value.Date

            .GroupID = cbxGroup.Value

            .ActivityRate = cbxActivityRate.Value

            ' Teacher, remission and resource group each follow the same rule: an unticked box
            ' stores Nothing even if the combo still holds a value from Display.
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

            .ResourceSource = optHire.Value

            .Subject = cbxSubject.Value
            .Notes = txtNotes.Text

            'instrument group
            If chkResourceGroup.Checked Then
                .ResourceGroup = cbxResourceGroup.Value
            Else
                .ResourceGroup = Nothing
            End If

        End With

        'update group waiting list
        'update origiating boxes
        Me.Invoke(m_dModified)

        'form data changed
        Modified = False

        ' Modified is already False and the caller's delegate has run, so the form closes after
        ' the originating screen has been told about the change.
        Me.Close()

    End Sub

#End Region

#Region " Display Data "

    ''' <summary>
    ''' dModified is stored and invoked later by ApplyChanges through Me.Invoke, so it must take no
    ''' arguments.
    ''' </summary>
    Public Sub Display(ByVal GroupWaitingList As tblGroupWaitingList, ByVal dModified As [Delegate])

        tblGroupWaitingList = GroupWaitingList

        m_Debtor = tblGroupWaitingList.Debtor
        m_PupilId = tblGroupWaitingList.PupilID

        'set modified
        m_dModified = dModified

        'get pupil and payer details
        Using dbContact As New Contact(Common.ConnectionKey)
            ' Both contacts are fetched inside the Using block so the connection is disposed
            ' straight after the two lookups.
            m_tblPupilContact = dbContact.GetContact(tblGroupWaitingList.PupilID)
            m_tblDebtorContact = dbContact.GetContact(tblGroupWaitingList.Debtor)
        End Using

        With tblGroupWaitingList

            If Not tblGroupWaitingList.ResourceGroup.HasValue Then
                chkResourceGroup.Checked = False
            Else
                chkResourceGroup.Checked = True
                cbxResourceGroup.Value = tblGroupWaitingList.ResourceGroup
            End If

            m_FunctionKey = "AmendGroupWaitingList"

            lblGroup.Text = "Group:"
            Me.Text = "Amend Waiting List for Group Membership"

            ' The group list must be filled before cbxGroup.Value is set a few lines below, so the
            ' stored GroupID can be matched.
            ComboLookup.LookupGroup(cbxGroup)

            cbxActivityRate.Value = .ActivityRate
            dtApplicationDate.Value = .ApplicationDate
            cbxGroup.Value = .GroupID
            txtNotes.Text = .Notes


            ' The payer name includes the title and the pupil name does not; SearchCompleted
            ' builds the names the same way for individual payers.
            If m_tblDebtorContact IsNot Nothing Then txtPayerName.Text = m_tblDebtorContact.Title & " " & m_tblDebtorContact.FirstName & " " & m_tblDebtorContact.LastName
            If m_tblPupilContact IsNot Nothing Then txtPupilName.Text = m_tblPupilContact.FirstName & " " & m_tblPupilContact.LastName

            ' Visibility set here is overridden after the With block when remissions are switched
            ' off in the education parameters.
            If .Remission.HasValue Then
                chkRemission.Checked = True

                cbxRemission.Value = .Remission
                cbxRemission.Visible = True
            Else
                chkRemission.Checked = False
                cbxRemission.Visible = False
            End If

            optHire.Value = .ResourceSource

            ' With no stored start date the box is unticked and the picker keeps whatever value it
            ' already had.
            If .StartDate.HasValue Then
                dtStartDate.Checked = True
                dtStartDate.Value = .StartDate.Value
            Else
                dtStartDate.Checked = False
            End If


            cbxSubject.Value = .Subject


            ' Without a stored teacher the combo is set to 0 and hidden; ApplyChanges stores
            ' Nothing while the box stays unticked.
            If .TeacherID.HasValue Then
                chkTeacher.Checked = True

                cbxTeacher.Value = .TeacherID
                cbxTeacher.Visible = True
            Else
                chkTeacher.Checked = False

                cbxTeacher.Value = 0
                cbxTeacher.Visible = False
            End If

            ' Uses CoreFunctions.FormatAddress, whereas SearchCompleted assembles addresses
            ' itself.
            If m_tblPupilContact IsNot Nothing Then
                txtPupilAddress.Text = CoreFunctions.FormatAddress(m_tblPupilContact.AddressLine1, m_tblPupilContact.AddressLine2, m_tblPupilContact.Town, m_tblPupilContact.County, m_tblPupilContact.PostCode)
            End If

            If m_tblDebtorContact IsNot Nothing Then
                txtPayerAddress.Text = CoreFunctions.FormatAddress(m_tblDebtorContact.AddressLine1, m_tblDebtorContact.AddressLine2, m_tblDebtorContact.Town, m_tblDebtorContact.County, m_tblDebtorContact.PostCode)
            End If

        End With

        'show subject
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseSubjects Then
            ' Only visibility depends on UseSubjects; ValidEntry requires a subject in either
            ' branch.
            UltraLabel3.Visible = True
            cbxSubject.Visible = True
        Else
            UltraLabel3.Visible = False
            cbxSubject.Visible = False
        End If

        'show remission
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseRemissions Then
            ' When remissions are in use, the combo follows the tick box, so a record without a
            ' remission keeps it hidden.
            chkRemission.Visible = True
            cbxRemission.Visible = chkRemission.Checked
        Else
            chkRemission.Visible = False
            cbxRemission.Visible = False
        End If

        'add handlers
        HandlersAdd()

    End Sub

#End Region

#Region " Search Completed "

    '******************************************************************
    ' Search Completed
    '******************************************************************
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)

        ' Fills the pupil part when a pupil item arrives and the payer part when a payer item
        ' arrives, then sets Modified in every case, even when both are Nothing.
        If PupilLKItem IsNot Nothing Then
            If PupilPayerLKItem IsNot Nothing Then m_Debtor = PupilPayerLKItem.ID.Value
            m_PupilId = PupilLKItem.ID.Value

            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            Dim sbAddress As New StringBuilder

            ' Each non-empty part is added with its own line break, so an address with
            ' AddressLine1 "1 High St", an empty AddressLine2 and Town "Leeds" gives "1 High St",
            ' a line break, "Leeds" and a trailing line break.
            If PupilLKItem.AddressLine1 <> "" Then
                sbAddress.Append(PupilLKItem.AddressLine1 & vbCrLf)
            End If

            If PupilLKItem.AddressLine2 <> "" Then
                sbAddress.Append(PupilLKItem.AddressLine2 & vbCrLf)
            End If

            If PupilLKItem.Town <> "" Then
                sbAddress.Append(PupilLKItem.Town & vbCrLf)
            End If

            If PupilLKItem.County <> "" Then
                sbAddress.Append(PupilLKItem.County & vbCrLf)
            End If

            If PupilLKItem.PostCode <> "" Then
                sbAddress.Append(PupilLKItem.PostCode & vbCrLf)
            End If

            txtPupilAddress.Text = sbAddress.ToString()

        End If

        If PupilPayerLKItem IsNot Nothing Then
            m_Debtor = PupilPayerLKItem.ID.Value

            ' A payer that is not an individual is shown by ContactName; an individual is shown by
            ' title, first name and last name.
            If PupilPayerLKItem.Individual = False Then
                txtPayerName.Text = PupilPayerLKItem.ContactName
            Else
                txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            End If

            Dim sbAddress As New StringBuilder

            If PupilPayerLKItem.AddressLine1 <> "" Then
                sbAddress.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
            End If

            If PupilPayerLKItem.AddressLine2 <> "" Then
                sbAddress.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
            End If

            If PupilPayerLKItem.Town <> "" Then
                sbAddress.Append(PupilPayerLKItem.Town & vbCrLf)
            End If

            If PupilPayerLKItem.County <> "" Then
                sbAddress.Append(PupilPayerLKItem.County & vbCrLf)
            End If

            If PupilPayerLKItem.PostCode <> "" Then
                sbAddress.Append(PupilPayerLKItem.PostCode & vbCrLf)
            End If

            txtPayerAddress.Text = sbAddress.ToString()

        End If

        'form data changed
        Modified = True

    End Sub

#End Region

#Region " Valid Entry "

    ''' <summary>
    ''' The checks run in order and stop at the first failure, showing its message and returning
    ''' False. The GroupMemberID check only warns and lets validation go on.
    ''' </summary>
    Private Function ValidEntry() As Boolean

        With tblGroupWaitingList

            If .GroupMemberID.HasValue Then
                CoreFunctions.ShowErrorMessage("Note this application has already been added to a group membership - if you have changed anything that relates to the group membership you must also alter the details within the group membership", "Amending Application")
            End If

            If cbxGroup.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("You must select the Group", "Verify Entry")
                Return False
            End If

            If cbxActivityRate.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("You must select the charge for the Group Membership", "Verify Entry")
                Return False
            End If

            If cbxSubject.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("You must select the Subject for the Pupil", "Verify Entry")
                Return False
            End If

            If chkRemission.Checked And (cbxRemission.Value Is Nothing) Then
                CoreFunctions.ShowErrorMessage("You have ticked the group membership remission box and must therefore select the Remission", "Verify Entry")
                Return False
            End If

            ' m_Debtor is a Guid, so comparing it with Nothing tests for Guid.Empty.
            If m_Debtor = Nothing Then
                CoreFunctions.ShowErrorMessage("You must specify a Payer in order to continue", "Payer Details")
                Return False
            End If

        End With

        'no errors
        Return (True)

    End Function

#End Region

#Region " Instrument Group "

    ''' <summary>
    ''' Attached through Handles, so it also runs while Display sets the box, which keeps the
    ''' combo's visibility matched to the loaded record.
    ''' </summary>
    Private Sub chkInstrumentGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkResourceGroup.CheckedChanged
        cbxResourceGroup.Visible = chkResourceGroup.Checked
    End Sub

#End Region

#Region " Payer "

    ''' <summary>
    ''' Searches payers only; each click creates a new search form and attaches SearchCompleted to
    ''' it, replacing the frmSearch field.
    ''' </summary>
    Private Sub btnPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click

        ' get a new instance of the search form
        frmSearch = New frmSearch

        ' add an handler for the search complete event
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted

        ' show the form
        frmSearch.Display(frmSearch.SearchType.PupilPayer, False, False)

    End Sub

#End Region

#Region " Pupil "

    ''' <summary>
    ''' Once the application has been added to a group membership, the pupil cannot be changed, and
    ''' the click does nothing without any message.
    ''' </summary>
    Private Sub btnPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click

        'check if has been added
        If tblGroupWaitingList.GroupMemberID.HasValue Then
            Exit Sub
        End If

        ' get a new instance of the search form
        frmSearch = New frmSearch

        ' add an handler for the search complete event
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted

        ' show the form
        frmSearch.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)


    End Sub

#End Region

#Region " Teacher "

    ''' <summary>
    ''' Runs through Handles whether or not HandlersAdd has run, so the teacher combo is shown only
    ''' while the box is ticked.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

        cbxTeacher.Visible = chkTeacher.Checked

    End Sub

#End Region

#Region " Remission "

    ''' <summary>
    ''' Matches the rule ValidEntry applies: a ticked remission box needs a selected remission.
    ''' </summary>
    Private Sub chkRemission_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemission.CheckedChanged

        cbxRemission.Visible = chkRemission.Checked

    End Sub

#End Region

#Region " Form Changed "

    ''' <summary>
    ''' Shared by every event in HandlersAdd; only sets the flag and never clears it, which
    ''' ApplyChanges does after saving.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

#End Region

End Class
