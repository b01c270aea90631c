' A dialog that adds a pupil as a member of a subscription, with an optional payer, charge,
' remission and sponsor. Display or ClearForm opens a search form straight away, and the search
' result is written into the pupil and payer text boxes, whose Tag properties carry the chosen
' lookup item and payer ID. UpdateOK checks those selections and the date against the
' subscription's existing members. It then appends the new member to the subscription's
' collection, passes it to the subscription data service along with the billing type, and raises
' NewSubscriptionMember.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models

Friend Class frmSubscriptionMember
    Inherits frmInputBase
#Region " Private Declarations "
    ''' <summary>
    ''' Raised only after UpdateOK has added and saved a member, so listeners can refresh their view
    ''' of the subscription.
    ''' </summary>
    Public Event NewSubscriptionMember(sender As Object, e As System.EventArgs)
    Private WithEvents Searchfrm As frmSearch

    ''' <summary>
    ''' Set by Display. Both the search handler and UpdateOK read its member collection, so Display
    ''' must run before either of them.
    ''' </summary>
    Private m_tblSubscription As tblSubscription
    Private m_Debtor As Guid
    ''' <summary>
    ''' Kept so that ClearForm can restore the charge combo to the rate that Display was given.
    ''' </summary>
    Private m_DefaultActivityRate As Guid
#End Region
#Region " Enumerations "
    Private Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum
#End Region
#Region " Delegates "
    Private Delegate Sub dSearchFrmSearchComplete(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
#End Region
#Region " Constructors "
    ''' <summary>
    ''' Fills the charge, remission and sponsor combos first, so that ClearForm and Display have
    ''' rows to select from.
    ''' </summary>
    Sub New()
        InitializeComponent()
        ComboLookup.LookupActivityRate(cbxActivityRate, "S", False)
        ComboLookup.LookupRemission(Me.cbxRemission)
        ComboLookup.LookupSponsor(Me.cbxSponsor)
    End Sub
#End Region
#Region " Protected Overrides "
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SubscriptionMember"
    End Sub
#End Region
#Region " Private Overrides "
#Region " ClearForm() "
    ''' <summary>
    ''' Resets every input for another entry and reopens the search. Any exception is swallowed and
    ''' reported as False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            ' The remission and sponsor combos fall back to their first row, but only when the
            ' combo has rows.
            If Me.cbxRemission.Rows.Count <> 0 Then Me.cbxRemission.SelectedRow = Me.cbxRemission.Rows(0)
            If Me.cbxActivityRate.Rows.Count <> 0 Then cbxActivityRate.Value = m_DefaultActivityRate
            If Me.cbxSponsor.Rows.Count <> 0 Then Me.cbxSponsor.SelectedRow = Me.cbxSponsor.Rows(0)

            Me.txtPayerAddress.Text = ""
            Me.txtPayerName.Text = ""
            Me.txtPupilAddress.Text = ""
            Me.txtPupilName.Text = ""
            Me.txtPayerName.Tag = Nothing
            Me.txtPupilName.Tag = Nothing
            Me.txtNotes.Text = ""

            dtStartDate.Value = Now.Date

            ' Marks the form unmodified before the search can fill it in again. Completing the
            ' search sets Modified back to True.
            Modified = False

            Dim temp As New frmSearch()
            AddHandler temp.SearchCompleted, AddressOf Searchfrm_SearchComplete

            Dim SearchReq As frmSearch.SearchType = frmSearch.SearchType.PupilAndPupilPayer
            ' For this product key, the finance and payer panels are hidden and the search asks
            ' for a pupil only. UpdateOK then skips the payer check, because it only applies while
            ' pnlPayer is visible.
            If Common.Product.Key.ToString().ToLower() = "ensemblemanager" Then
                Me.pnlFinance.Visible = False
                Me.pnlPayer.Visible = False

                SearchReq = frmSearch.SearchType.Pupil
            End If
            temp.Display(SearchReq, False, False)


            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Entry point for adding a member. The caller supplies the subscription that receives the
    ''' member and the rate to preselect.
    ''' </summary>
    Friend Overloads Sub Display(ByVal tblSubscription As tblSubscription,
                                 ByVal DefaultActivityRate As Guid)

        m_tblSubscription = tblSubscription
        dtStartDate.Value = Now.Date
        m_DefaultActivityRate = DefaultActivityRate
        cbxActivityRate.Value = m_DefaultActivityRate
        Modified = False
        Dim temp As New frmSearch()
        AddHandler temp.SearchCompleted, AddressOf Searchfrm_SearchComplete
        ' The search opens before the dialog itself is shown, so its result is already in the
        ' fields when ShowDialog runs.
        temp.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
        Me.ShowDialog()

    End Sub


#End Region
#Region " UpdateOk() "
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure with a message. Nothing is added
    ''' or saved unless every check passes.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        If txtPupilName.Tag Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the Pupil", "Add Member")
            Return False
        End If

        If pnlPayer.Visible AndAlso txtPayerName.Tag Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the Payer", "Add Member")
            Return False
        End If
        If cbxActivityRate.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the Charge", "Add Member")
            Return False
        End If
        If chkRemission.Checked Then
            If cbxRemission.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select the Remission", "Add Member")
                Return False
            End If
        End If
        If chkSponsor.Checked Then
            If cbxSponsor.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select the Sponsor", "Add Member")
                Return False
            End If
        End If
        If dtStartDate.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a Start Date", "Add Member")
            Return False
        End If

        ' Tag holds the dtoPupilLookup set by the search handler. The first check guarantees that
        ' it is not Nothing here.
        Dim PupilId As Guid = CType(txtPupilName.Tag, dtoPupilLookup).ID

        ' Rejects a start date on or before the finish date of an earlier membership of the same
        ' pupil. For example, a membership finishing on 30 June blocks a start of 1 June but
        ' allows a start of 1 July. Open memberships are already refused when the pupil is picked.
        If m_tblSubscription.tblSubscriptionMembers.Any(Function(O) (O.PupilID = PupilId AndAlso O.FinishDate >= dtStartDate.Value)) Then
            CoreFunctions.ShowErrorMessage("The Subscription membership start date overlaps with a previous Subscription membership for this pupil.", "Add Member")
            Return False
        End If

        ' The member is built from the pupil lookup and the form, and it is added to the
        ' subscription's collection before the service call. Later searches on this form therefore
        ' see it as an open membership.
        Dim AddMember As New tblSubscriptionMember
        Dim PupilItem = CType(txtPupilName.Tag, dtoPupilLookup)
        With AddMember
            .SubscriptionId = m_tblSubscription.SubscriptionId
            .LeaveReason = Nothing
            .PayerName = txtPayerName.Text
            .PupilID = PupilItem.ID
            .PupilName = PupilItem.FirstName + " " + PupilItem.LastName
            .StartDate = CDate(dtStartDate.Value)
            .Notes = txtNotes.Text
        End With
        m_tblSubscription.tblSubscriptionMembers.Add(AddMember)

        ' Unticked sponsor and remission options are passed on as a null ID with an empty name,
        ' whatever is still selected in the hidden combo.
        Dim SponsorId As Guid?
        Dim SponsorName As String
        If chkSponsor.Checked Then
            SponsorId = cbxSponsor.Value
            SponsorName = cbxSponsor.Text
        Else
            SponsorId = Nothing
            SponsorName = ""
        End If
        Dim RemissionId As Guid?
        Dim RemissionName As String
        If chkRemission.Checked Then
            RemissionId = cbxRemission.Value
            RemissionName = cbxRemission.Text
        Else
            RemissionId = Nothing
            RemissionName = ""
        End If
        ' The billing type is fetched by the subscription's own BillingType and handed to the
        ' member creation call.
        Dim BiliingType As New tblBillingType()
        Using Contactmanagr As New BillingType(Common.ConnectionKey)
            BiliingType = Contactmanagr.GetBillingType(m_tblSubscription.BillingType)
        End Using
        Using ContactManager As New Subscription(Common.ConnectionKey)
            ' txtPayerName.Tag holds the payer ID set by the search. It is Nothing when no payer
            ' was chosen.
            ContactManager.CreateNewMemberSubscriptionDetails(BiliingType, AddMember, txtPayerName.Text, cbxActivityRate.Value, RemissionId,
                                                              RemissionName, SponsorId, SponsorName, txtPayerName.Tag)
        End Using

        RaiseEvent NewSubscriptionMember(Me, New EventArgs)
        Modified = False
        Return True
    End Function
#End Region
#End Region
    ''' <summary>
    ''' Reopens the search for a payer only. The shared completion handler then updates just the
    ''' payer fields.
    ''' </summary>
    Private Sub btnPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        Dim temp As New frmSearch()
        AddHandler temp.SearchCompleted, AddressOf Searchfrm_SearchComplete
        temp.Display(frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    Private Sub btnPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        Dim temp As New frmSearch()
        AddHandler temp.SearchCompleted, AddressOf Searchfrm_SearchComplete
        temp.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub

    ''' <summary>
    ''' The remission combo is shown only while the option is ticked, which matches the check in
    ''' UpdateOK.
    ''' </summary>
    Private Sub chkRemission_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRemission.CheckedChanged
        If chkRemission.Checked Then
            cbxRemission.Visible = True
        Else
            cbxRemission.Visible = False
        End If
        Modified = True
    End Sub

    Private Sub chkSponsor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSponsor.CheckedChanged
        If chkSponsor.Checked Then
            cbxSponsor.Visible = True
        Else
            cbxSponsor.Visible = False
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Receives the search result. Either argument may be Nothing, and only the side that is
    ''' present is filled in.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If PupilLKItem IsNot Nothing Then
            ' A pupil who already has an open membership, with no finish date, is refused. In that
            ' case the payer is not applied either, because the Sub exits first.
            If m_tblSubscription.tblSubscriptionMembers.Any(Function(O) O.PupilID = PupilLKItem.ID AndAlso O.FinishDate Is Nothing) Then
                CoreFunctions.ShowErrorMessage("This pupil is already a member of this Subscription", "Duplicate member")
                Exit Sub
            End If
            txtPupilName.Tag = PupilLKItem
            txtPupilName.Text = PupilLKItem.FirstName + " " + PupilLKItem.LastName
            ' Joins the address parts with line breaks, so an empty part leaves a blank line.
            txtPupilAddress.Text = PupilLKItem.AddressLine1 + vbCrLf + PupilLKItem.AddressLine2 + vbCrLf + PupilLKItem.Town + vbCrLf + PupilLKItem.County + vbCrLf + PupilLKItem.PostCode
        End If
        If PupilPayerLKItem IsNot Nothing Then
            ' Only the payer's ID goes into the Tag, not the lookup item. UpdateOK later passes it
            ' on as the payer.
            txtPayerName.Tag = PupilPayerLKItem.ID
            ' An individual payer is shown as title, first name and last name, and any other payer
            ' by its contact name.
            If PupilPayerLKItem.Individual = True Then
                txtPayerName.Text = PupilPayerLKItem.ContactTitle + " " + PupilPayerLKItem.ContactFirstName + " " + PupilPayerLKItem.ContactLastName
            Else
                txtPayerName.Text = PupilPayerLKItem.ContactName
            End If
            txtPayerAddress.Text = PupilPayerLKItem.AddressLine1 + vbCrLf + PupilPayerLKItem.AddressLine2 + vbCrLf + PupilPayerLKItem.Town + vbCrLf + PupilPayerLKItem.County + vbCrLf + PupilPayerLKItem.PostCode
            m_Debtor = PupilPayerLKItem.ID
        End If
        Modified = True
    End Sub

    Private Sub cbxActivityRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxActivityRate.ValueChanged
        ' Marks the form changed only when the combo reports that its value is an item in its
        ' list.
        If cbxActivityRate.IsItemInList Then Modified = True
    End Sub

    Private Sub cbxRemission_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxRemission.ValueChanged
        If cbxRemission.IsItemInList Then Modified = True
    End Sub

    Private Sub cbxSponsor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSponsor.ValueChanged
        If cbxSponsor.IsItemInList Then Modified = True
    End Sub

    Private Sub txtNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        Modified = True
    End Sub

End Class
