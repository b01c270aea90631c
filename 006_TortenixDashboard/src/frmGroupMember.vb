' Implements a modal dialog that adds one pupil to a group, optionally with billing details.
' Display stores the group and its chargeable flag, sets defaults, opens a search whose
' SearchCompleted callback fills the pupil and payer fields, and then shows this form. The lookup
' results are kept in the Tag of the name text boxes, and UpdateOK reads them from there. UpdateOK
' validates the input, checks billing periods and overlapping memberships, and appends a new
' tblGroupMember to the group's collection. For chargeable groups it also creates finance details,
' and it raises NewGroupMember. Display must run before ClearForm or the search callback, because
' both read m_tblGroup.
Imports Tortenix.CoreV4

Friend Class frmGroupMember
    Inherits Tortenix.Dashboard.frmInputBase
#Region "Form Start up and close down"

    ''' <summary>
    ''' The group passed to Display. Its tblGroupMembers collection is read for the duplicate and
    ''' overlap checks and gets the new member appended.
    ''' </summary>
    Private m_tblGroup As Tortenix.DataObject.Models.tblGroup
    Private m_GroupID As Guid
    ''' <summary>
    ''' When False, the payer and finance panels are hidden and UpdateOK skips the payer, activity
    ''' rate and finance steps.
    ''' </summary>
    Private m_Chargeable As Boolean
    Private m_Debtor As Guid
    Private m_BillingType As Guid

    ''' <summary>
    ''' Raised only after the member has been added to m_tblGroup.tblGroupMembers and, for
    ''' chargeable groups, after its finance details have been created.
    ''' </summary>
    Public Event NewGroupMember(tblGroupMember As DataObject.Models.tblGroupMember)
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GroupMember"
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupActivityRate(Me.cbxActivityRate, "G", False)
        ' Each education parameter hides the controls for a feature that is switched off, so later
        ' checks on those controls see them hidden.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseRemissions Then
            ComboLookup.LookupRemission(Me.cbxRemission)
        Else
            cbxRemission.Visible = False
            chkRemission.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseSponsors Then
            ComboLookup.LookupSponsor(Me.cbxSponsor)
        Else
            chkSponsor.Visible = False
            cbxSponsor.Visible = False
        End If
        ComboLookup.LookupSubject(Me.cbxSubject)
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseSubjects = False Then
            cbxSubject.Visible = False
            lblSubject.Visible = False
        End If
        ' Both combos start hidden whatever the parameters say. The CheckedChanged handlers show
        ' them only while their checkbox is ticked.
        cbxSponsor.Visible = False
        cbxRemission.Visible = False

        ComboLookup.LookupBillingType(cbxBillingType, "ATM")
        ' With exactly one billing type there is nothing to choose, so the picker is hidden. Its
        ' value still comes from Display or from ClearForm selecting row 0.
        If cbxBillingType.DataSource.count = 1 Then
            lblBillingType.Visible = False
            cbxBillingType.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Resets the form to take another member without closing it. Each combo returns to its first
    ''' row, except the activity rate, which goes to the group's default when one is set. Any
    ''' exception makes it return False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            If cbxSubject.Rows.Count <> 0 Then cbxSubject.SelectedRow = cbxSubject.Rows(0)
            If cbxRemission.Rows.Count <> 0 Then cbxRemission.SelectedRow = cbxRemission.Rows(0)
            If cbxActivityRate.Rows.Count <> 0 Then
                If m_tblGroup.DefaultActivityRate.HasValue Then
                    cbxActivityRate.Value = m_tblGroup.DefaultActivityRate
                Else
                    cbxActivityRate.SelectedRow = cbxActivityRate.Rows(0)
                End If
            End If
            If cbxSponsor.Rows.Count <> 0 Then cbxSponsor.SelectedRow = cbxSponsor.Rows(0)
            If cbxBillingType.Rows.Count <> 0 Then cbxBillingType.SelectedRow = cbxBillingType.Rows(0)

            txtPart.Text = ""
            txtPayerAddress.Text = ""
            txtPayerName.Text = ""
            txtPupilAddress.Text = ""
            txtPupilName.Text = ""
            ' Clearing the Tags makes UpdateOK ask for a pupil and payer again until a new search
            ' result arrives.
            txtPayerName.Tag = Nothing
            txtPupilName.Tag = Nothing
            txtNotes.Text = ""
            dtStartDate.Value = Now.Date

            Me.Modified = False

            Dim Searchfrm As New frmSearch
            AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
            ' Here the second search argument is always False, unlike Display, which forwards
            ' allowSearchSelectionSchoolAsPayer.
            If m_Chargeable = False Then
                pnlFinance.Visible = False
                pnlPayer.Visible = False
                Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
            Else
                Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
            End If

            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Entry point. tblGroup is the caller's object, and UpdateOK adds members to its
    ''' tblGroupMembers, so the caller sees them without any copy-back.
    ''' </summary>
    Friend Sub Display(ByVal GroupID As Guid, ByVal DefaultBillingType As Guid, ByVal Chargeable As Boolean, ByRef tblGroup As DataObject.Models.tblGroup, Optional allowSearchSelectionSchoolAsPayer As Boolean = True)
        m_tblGroup = tblGroup
        m_GroupID = GroupID
        m_Chargeable = Chargeable
        cbxBillingType.Value = DefaultBillingType
        dtStartDate.Value = Now.Date
        Me.Modified = False
        ' The search is started before the coach-route and parameter setup and before this form is
        ' shown modally.
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        If m_Chargeable = False Then
            pnlFinance.Visible = False
            pnlPayer.Visible = False
            Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
        Else
            Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, allowSearchSelectionSchoolAsPayer, False)
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseCoachRoutes Then
            TortenixCoachRoute1.Display()
        Else
            TortenixCoachRoute1.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseRemissions Then
            chkRemission.Visible = True
        Else
            chkRemission.Visible = False
            cbxRemission.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseSponsors Then
            chkSponsor.Visible = True
        Else
            chkSponsor.Visible = False
            cbxSponsor.Visible = False
        End If
        ' The group's default activity rate overrides whatever the constructor loaded. Without a
        ' default, the combo keeps its current value.
        If m_tblGroup.DefaultActivityRate.HasValue Then
            cbxActivityRate.Value = m_tblGroup.DefaultActivityRate
        End If
        Me.ShowDialog()
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, showing a message and returning
    ''' False. Nothing is added to the group until every check passes.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If txtPupilName.Tag Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the pupil", "Add Member")
            Return False
        End If
        ' Payer and activity rate are required only for chargeable groups. The subject and start
        ' date are always required.
        If m_Chargeable = True Then
            If txtPayerName.Tag Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select the payer", "Add Member")
                Return False
            End If
            If cbxActivityRate.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select the activity rate", "Add Member")
                Return False
            End If
        End If
        If cbxSubject.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the Subject", "Add Member")
            Return False
        End If
        If dtStartDate.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a start date", "Add Member")
            Return False
        End If
        ' The academic year begins at StartAcademicYearMonth. For example, if that month is 9, a
        ' start in month 3 of year N gives N-1, and a start in month 9 or later gives N.
        Dim CurrentYear As Integer = 0
        If dtStartDate.Value.Month >= ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth Then
            CurrentYear = CInt(dtStartDate.Value.Year)
        Else
            CurrentYear = dtStartDate.Value.Year - 1
        End If
        Using BillingTypeData As New BillingType(Common.ConnectionKey)
            ' The chosen billing type must have periods defined for that academic year. The year
            ' is passed as a Short.
            If BillingTypeData.BillingPeriodLookup(CType(cbxBillingType.Value, Guid), CShort(CurrentYear)).Count = 0 Then
                CoreFunctions.ShowErrorMessage(String.Format("No Billing Periods are defined for the year {0}. Please define some before adding group members in this year.", CurrentYear), "Billing Periods")
                Return False
            End If
        End Using

        ' The remission and sponsor checks depend only on their checkboxes, not on m_Chargeable.
        If chkRemission.Checked = True AndAlso cbxRemission.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the remission", "Add Member")
            Return False
        End If

        If chkSponsor.Checked = True AndAlso cbxSponsor.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the Sponsor", "Add Member")
            Return False
        End If

        Dim PupilID = CType(txtPupilName.Tag, DataObject.dtoPupilLookup).ID.Value
        ' Rejects the member if any earlier membership of the same pupil finishes on or after the
        ' new start date. Open memberships with no finish date are rejected earlier, when the
        ' pupil is picked in Searchfrm_SearchComplete.
        If m_tblGroup.tblGroupMembers.Any(Function(O) O.PupilId = PupilID AndAlso O.FinishDate >= dtStartDate.Value) Then
            CoreFunctions.ShowErrorMessage("The group membership start date overlaps with a previous group membership for this pupil.", "Add Member")
            Return False
        End If
        Dim tblGroupMember As New DataObject.Models.tblGroupMember
        With tblGroupMember
            .GroupId = m_tblGroup.GroupId
            .Subject = CType(cbxSubject.Value, Guid)
            .Part = txtPart.Text
            .BillingType = CType(cbxBillingType.Value, Guid)

            Dim dr = CType(txtPupilName.Tag, DataObject.dtoPupilLookup)
            .PupilId = dr.ID.Value
            .PupilLastName = dr.LastName
            .PupilFirstName = dr.FirstName
            .StartDate = CType(dtStartDate.Value, Date)
            .Notes = txtNotes.Text
            .CoachRoute = TortenixCoachRoute1.CoachRoute
            .CoachRouteStop = TortenixCoachRoute1.CoachRouteStop
        End With
        ' The member joins the group's collection before the finance details are created, so it is
        ' already in the group when CreateNewMemberGroupDetails receives it.
        m_tblGroup.tblGroupMembers.Add(tblGroupMember)
        ' An unticked sponsor or remission is passed as a Nothing ID with an empty description.
        ' The payer's Guid comes from txtPayerName.Tag, which the search callback sets to the
        ' debtor ID.
        If m_Chargeable Then
            tblGroupMember.PayerName = txtPayerName.Text
            Dim tmpSponsorID, tmpRemissionID As Guid?
            Dim tmpSponsorString, tmpRemissionString As String
            If chkSponsor.Checked Then
                tmpSponsorID = cbxSponsor.Value
                tmpSponsorString = cbxSponsor.Text
            Else
                tmpSponsorID = Nothing
                tmpSponsorString = ""
            End If

            If chkRemission.Checked Then
                tmpRemissionID = cbxRemission.Value
                tmpRemissionString = cbxRemission.Text
            Else
                tmpRemissionID = Nothing
                tmpRemissionString = ""
            End If
            Dim tblBillingType As DataObject.Models.tblBillingType

            Using BillingTypeData As New BillingType(Common.ConnectionKey)
                tblBillingType = BillingTypeData.GetBillingType(CType(cbxBillingType.Value, Guid))
            End Using
            Using GroupData As New Group(Common.ConnectionKey)
                GroupData.CreateNewMemberGroupDetails(tblBillingType, tblGroupMember, txtPayerName.Text, CType(cbxActivityRate.Value, Guid), tmpRemissionID, tmpRemissionString, tmpSponsorID, tmpSponsorString, CType(txtPayerName.Tag, Guid))
            End Using
        End If
        RaiseEvent NewGroupMember(tblGroupMember)
        ' Cleared after the event so the saved member no longer counts as an unsaved edit.
        Me.Modified = False
        Return True
    End Function

#End Region
#Region "Button Handlers"
    ''' <summary>
    ''' Searches payers only but shares the same callback, which updates only the side of the result
    ''' that is not Nothing.
    ''' </summary>
    Private Sub btnPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
    End Sub
    ''' <summary>
    ''' Searches pupils only. The callback applies the same open-membership check before it accepts
    ''' the pupil.
    ''' </summary>
    Private Sub btnPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub
#End Region
#Region "Checkboxes Handlers"
    Private Sub chkRemission_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRemission.CheckedChanged
        ' Ticking shows the remission combo, and UpdateOK then requires a value in it. Unticking
        ' hides it, and the value is ignored.
        If chkRemission.Checked Then
            cbxRemission.Visible = True
        Else
            cbxRemission.Visible = False
        End If
        Me.Modified = True
    End Sub
    Private Sub chkSponsor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSponsor.CheckedChanged
        ' Works the same way as the remission checkbox, but for the sponsor combo and its check in
        ' UpdateOK.
        If chkSponsor.Checked Then
            cbxSponsor.Visible = True
        Else
            cbxSponsor.Visible = False
        End If
        Me.Modified = True
    End Sub
#End Region
#Region "Search call backs"
    Private Enum SearchType As Integer
        Pupil = 0
        PupilPayer = 1
        PupilAndPupilPayer = 2
    End Enum
    Private Delegate Sub dSearchFrmSearchComplete(ByVal PupilLkRow As DataRow, ByVal PupilPayerLKRow As DataRow)
    ''' <summary>
    ''' Fills the pupil fields and/or the payer fields from the search result. A pupil who already
    ''' has an open membership in this group exits the whole sub, so any payer in the same result is
    ''' ignored and Modified is left unchanged.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As Tortenix.DataObject.dtoDebtorLookup)
        If PupilLKItem IsNot Nothing Then
            'Are they already a member
            If m_tblGroup.tblGroupMembers.Any(Function(O) O.PupilId = PupilLKItem.ID AndAlso O.FinishDate Is Nothing) Then
                CoreFunctions.ShowErrorMessage("This pupil is already a member of this Group", "Duplicate member")
                Exit Sub
            End If
            ' The lookup object is kept in Tag. UpdateOK reads its ID, first name and last name
            ' when building the member.
            txtPupilName.Tag = PupilLKItem
            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName
            ' The address parts are joined with line breaks, one part per line, including any
            ' empty parts.
            txtPupilAddress.Text = PupilLKItem.AddressLine1 & vbNewLine & PupilLKItem.AddressLine2 & vbNewLine & PupilLKItem.Town & vbNewLine & PupilLKItem.County & vbNewLine & PupilLKItem.PostCode
        End If
        If PupilPayerLKItem IsNot Nothing Then
            txtPayerName.Tag = PupilPayerLKItem.ID
            ' An individual payer's name is built from title, first name and last name. Other
            ' payers use ContactName.
            If PupilPayerLKItem.Individual = True Then
                txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            Else
                txtPayerName.Text = PupilPayerLKItem.ContactName
            End If
            txtPayerAddress.Text = PupilPayerLKItem.AddressLine1 & vbNewLine & PupilPayerLKItem.AddressLine2 & vbNewLine & PupilPayerLKItem.Town & vbNewLine & PupilPayerLKItem.County & vbNewLine & PupilPayerLKItem.PostCode
            m_Debtor = PupilPayerLKItem.ID.Value
        End If
        Me.Modified = True

    End Sub
#End Region
#Region "Combo Handlers"
    ''' <summary>
    ''' The form is marked as modified only when the typed value matches a list item, so partly
    ''' typed text does not count as an edit.
    ''' </summary>
    Private Sub cbxActivityRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxActivityRate.ValueChanged
        If cbxActivityRate.IsItemInList Then Me.Modified = True
    End Sub
    Private Sub cbxSubject_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSubject.ValueChanged
        If cbxSubject.IsItemInList Then Me.Modified = True
    End Sub
    Private Sub cbxRemission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxRemission.ValueChanged
        If cbxRemission.IsItemInList Then Me.Modified = True
    End Sub
    Private Sub cbxSponsor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSponsor.ValueChanged
        If cbxSponsor.IsItemInList Then Me.Modified = True
    End Sub
#End Region

    ''' <summary>
    ''' Any change to the notes counts as an edit. The notes are copied to the member's Notes in
    ''' UpdateOK.
    ''' </summary>
    Private Sub txtNotes_TextChanged(sender As Object, e As EventArgs) Handles txtNotes.TextChanged
        Me.Modified = True
    End Sub
End Class
