' Shows and edits one organisation contact (a tblContact with Individual forced to False), with
' tabs for details, opportunities and related contacts. Either Populate overload loads or creates
' the entity, then DisplayData pushes it into the controls. UpdateData copies the controls back,
' ValidateData checks the entity, and UpdateOK saves it and updates the lookup row. Modified marks
' unsaved edits: control change handlers set it, and loads and saves clear it. The roles grid and
' the convert combo save first if needed, then open a child record card whose UpdateContact event
' reloads this card.
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Zendevio
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix

Public Class frmCRMAccount
    Inherits frmRecordCardBase

    ''' <summary>
    ''' The entity being edited. DisplayData, UpdateData, Create and the role handlers all read or
    ''' write it, so a Populate call must have set it before any of them runs.
    ''' </summary>
    Private m_tblContact As tblContact

    ''' <summary>
    ''' Roles the contact already holds, shown in dgContactCategories. GetContactCategories rebuilds
    ''' it on every DisplayData.
    ''' </summary>
    Private m_listContactCategories As List(Of String)
    ''' <summary>
    ''' Roles the contact does not yet hold, offered in cbxConvert behind a leading "(Select)"
    ''' placeholder. GetContactCategories rebuilds it together with m_listContactCategories.
    ''' </summary>
    Private m_listConvertTo As List(Of String)
    Private NumberEntered As Boolean

    ''' <summary>
    ''' Hands all setup to the parameterless constructor.
    ''' </summary>
    Public Sub New(Enu As ContactCategoryEnum)
        Me.New()
    End Sub

    ''' <summary>
    ''' Uses the same key the constructor assigns. That key feeds UpdateContext and
    ''' TortenixContactList1.Display.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CRMAccount"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_FunctionKey = "CRMAccount"

        ' Registers the communication and extract menu items, using the communication info the
        ' plugin definition gives for tblContact.
        DefineCommunicationAndExtractMenuItems(
                                               "{Name}",
                                               "Contact",
                                               CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblContact")
                                               )



        'Opportnity Ribbon Tab
        Dim rt As Infragistics.Win.UltraWinToolbars.RibbonTab
        ' The tools from tbOpportunity are merged with an "Opportunity_" prefix. That is why
        ' ToolBarClick matches keys such as "Opportunity_NewOpportunity".
        rt = AddRibbonTab("Opportunity", "Opportunity", True)
        CoreFunctions.MergeToolbar("Opportunity_", rt, tbOpportunity)

        'Contact Ribbon Tab
        rt = AddRibbonTab("Contact", "Contact", False)
        ' The contact list builds its own tools on this tab. ToolBarClick passes every click to it
        ' first.
        TortenixContactList1.BuildRibbon(rt)

        'Adds Values To Dropdowns
        ComboLookup.LookupUser(cbxUser, False)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupBusinessType(cbxBusinessType)

        ' Change handlers are attached only now. From here on, each DisplayData sets Modified
        ' through them, so callers reset Modified after displaying.
        AddHandlers()

    End Sub
    ''' <summary>
    ''' Edits an entity the caller already holds and shows the card modally. Exists is False, so a
    ''' save adds a new lookup row and raises ContactCreated rather than ContactChanged. It returns
    ''' the entity's ContactID after the dialog closes.
    ''' </summary>
    Public Overloads Function Populate(ByVal DisplayType As formDisplayType, tblContact As tblContact) As Guid

        CurDisplayType = DisplayType
        m_tblContact = tblContact
        Exists = False

        ' The name is left editable because the record is treated as new.
        PadlockExtender1.SetEnablePadlock(txtName, EnableType.Edit)

        RecordCardDTO = tblContact

        'Display the Data
        DisplayData()

        ' Set the context to defined the current user and current function
        UpdateContext = New Tortenix.DataObject.UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

        ' DisplayData has just fired the change handlers, so the flag is cleared to show a clean
        ' card.
        Modified = False
        ' Blocks until the card closes. m_tblContact may have been replaced by a reload from
        ' UpdateContact in the meantime.
        ShowDialog()

        Return m_tblContact.ContactID
    End Function


    ''' <summary>
    ''' Prefills the address and landline of the entity already loaded, so a Populate must have run
    ''' first. Modified is then set to True so the prefilled values count as an unsaved edit.
    ''' </summary>
    Public Sub Create(ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal Town As String, ByVal County As String, ByVal Country As String, ByVal PostCode As String, ByVal TelNo As String)

        CurDisplayType = formDisplayType.Create

        With m_tblContact
            .LandLine1 = TelNo
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .Town = Town
            .County = County
            .PostCode = PostCode
            .Country = Country
        End With

        DisplayData()

        Modified = True
    End Sub

    ''' <summary>
    ''' Loads the contact with the given ID, or starts a blank one when ID is Guid.Empty, because
    ''' comparing a Guid with Nothing tests the default value. If the load throws, it shows the
    ''' error and returns Guid.Empty, leaving the earlier entity and controls unchanged.
    ''' </summary>
    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid
        CurDisplayType = DisplayType

        ' A new record keeps the name editable, while a loaded one has the name locked behind the
        ' padlock.
        If ID = Nothing Then
            m_tblContact = New tblContact
            Exists = False

            PadlockExtender1.SetEnablePadlock(txtName, EnableType.Edit)
        Else
            Try
                ' UpdateOK later writes into LKbm.Current when Exists is True, so the lookup view
                ' is synced to this ID before loading.
                SyncLookupView(ID)

                'Get the tblAccount data
                Using oData As New Contact(ConnectionKey)
                    m_tblContact = oData.GetCRMAccount(ID)
                End Using

                PadlockExtender1.SetEnablePadlock(txtName, EnableType.Lock)

                Exists = True
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Contacts")
                Exit Function
            End Try

        End If

        ' A lookup that returns no row falls back to a blank entity treated as new, just like the
        ' Guid.Empty case.
        If m_tblContact Is Nothing Then
            m_tblContact = New tblContact
            Exists = False
        End If

        ' The returned ID comes from the entity. A failed lookup therefore returns the new
        ' entity's ID, not the requested one.
        ID = m_tblContact.ContactID

        RecordCardDTO = m_tblContact

        'Display the Data
        DisplayData()

        ' Cleared after DisplayData because filling the controls fires the change handlers.
        Modified = False
        Return ID

    End Function

    ''' <summary>
    ''' Pushes every field of m_tblContact into the controls, then rebuilds the role lists, resets
    ''' the convert combo and rebinds the opportunity grid. It fires the change handlers, so callers
    ''' clear Modified afterwards when they need a clean state.
    ''' </summary>
    Private Sub DisplayData()

        txtEmail.Text = m_tblContact.Email
        txtLandline1.Text = m_tblContact.LandLine1
        txtLandline2.Text = m_tblContact.LandLine2
        txtFax.Text = m_tblContact.FaxNo
        txtWebsiteURL.Text = m_tblContact.WebSiteURL

        txtInvoiceEmail.Text = m_tblContact.INVEmail
        txtInvoiceFaxNo.Text = m_tblContact.INVFaxNo
        txtInvoiceTelNo.Text = m_tblContact.INVTelNo
        TortenixAddressInvoice.Populate(m_tblContact.INVAddressLine1, m_tblContact.INVAddressLine2, m_tblContact.INVTown, m_tblContact.INVCounty, m_tblContact.INVCountry, m_tblContact.INVPostCode)

        TortenixAddress1.Populate(m_tblContact.AddressLine1, m_tblContact.AddressLine2, m_tblContact.Town, m_tblContact.County, m_tblContact.Country, m_tblContact.PostCode)
        txtName.Text = m_tblContact.ContactName
        cbxBusinessType.Value = m_tblContact.BusinessType
        ' The related-contacts list is keyed by this card's function key and the contact's ID.
        TortenixContactList1.Display(m_FunctionKey, m_tblContact.ContactID, Nothing, Nothing)
        'Adjust the business type visibility depending on whether  the value is populated 
        If m_tblContact.BusinessType Is Nothing Then
            ' With no stored business type, the first lookup row is preselected as a default, but
            ' the box is unchecked and the combo hidden. UpdateData will still store Nothing
            ' unless the user ticks the box. The Rows.Count check avoids indexing an empty lookup.
            If cbxBusinessType.Rows.Count <> 0 Then
                cbxBusinessType.SelectedRow = cbxBusinessType.Rows(0)
            End If
            chkBusinessType.Checked = False
            cbxBusinessType.Visible = False
        Else
            cbxBusinessType.Value = m_tblContact.BusinessType
            chkBusinessType.Checked = True
            cbxBusinessType.Visible = True
        End If

        ' Rebuilt on every display so the roles grid and the convert combo match the entity's
        ' current role flags.
        GetContactCategories()

        'Clear the convert dropdown
        cbxConvert.Value = "(Select)"

        'Fill the grids
        RefreshOpportunities()

    End Sub

    ''' <summary>
    ''' Returns the message from Contact.ValidateContact. Callers treat a null or empty result as
    ''' valid. It validates m_tblContact, so UpdateData must copy the controls in first.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        'Data validation
        Using oData As New Contact(ConnectionKey)
            ValidateData = oData.ValidateContact(m_tblContact)
        End Using
    End Function

    ''' <summary>
    ''' Saves the entity. In Edit mode it first mirrors the address and phone into the lookup row.
    ''' It returns False on any exception or when the contact list fails to save. It does not call
    ''' UpdateData or ValidateData itself, so callers run those first, as the role handlers do.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        BeginUpdate()
        'Data update

        Try
            ' The lookup list is touched only in Edit mode, and never for an entity marked
            ' Deleted.
            If CurDisplayType = formDisplayType.Edit Then
                'Add the new item to the Selection list 
                If Not m_tblContact.ChangeTracker.State = ObjectState.Deleted Then
                    Dim LKrow As dtoAccountLookup

                    ' An existing record edits the current lookup row. A new one gets a fresh row
                    ' appended to LKView.
                    If Exists = True Then
                        LKrow = LKbm.Current
                    Else
                        'Create A Lookup row and add it to the view
                        LKrow = New dtoAccountLookup
                        LKView.add(LKrow)
                    End If
                    LKrow.ID = m_tblContact.ContactID
                    LKrow.AddressLine1 = m_tblContact.AddressLine1
                    LKrow.AddressLine2 = m_tblContact.AddressLine2
                    LKrow.Town = m_tblContact.Town
                    LKrow.County = m_tblContact.County
                    LKrow.Postcode = m_tblContact.PostCode
                    LKrow.LandLine1 = m_tblContact.LandLine1

                    ' Moving the position off the row and back makes bound controls re-read the
                    ' edited lookup row. The last assignment restores the original place, so
                    ' position 3 goes to 4, back to 3, then is set to 3 again.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos

                End If
            End If
            Using oContact As New Contact(ConnectionKey)
                ' The contact is written here, before the events and before the contact list
                ' saves.
                oContact.UpdateContact(UpdateContext, m_tblContact)
            End Using
            Modified = False

            'Transfer the information that may have changed back to the Selection form
            If m_tblContact IsNot Nothing Then
                ' Listeners are told only about records that still exist. ContactChanged goes out
                ' for a loaded record, ContactCreated for a new one, and SchoolContactSave goes
                ' out in both cases.
                If Not m_tblContact.ChangeTracker.State = ObjectState.Deleted Then
                    'Notify the RecordCardRegister that the customer has changed
                    If Exists Then
                        RaiseEvent ContactChanged(m_tblContact)
                    Else
                        RaiseEvent ContactCreated(m_tblContact)
                    End If
                    RaiseEvent SchoolContactSave(m_tblContact)
                End If
            End If

            ' The contact list saves after the contact row has been written. If it fails, Modified
            ' is set back so the card still counts as unsaved, and False is returned.
            If Not TortenixContactList1.UpdateOk() Then
                Modified = True
                Return False
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update error")
            UpdateOK = False
        End Try

    End Function

    ''' <summary>
    ''' Copies every control back into m_tblContact ready for ValidateData and UpdateOK. Individual
    ''' is always set to False, which makes this card's entity an organisation.
    ''' </summary>
    Public Overrides Sub UpdateData()
        'Data update

        m_tblContact.AddressLine1 = TortenixAddress1.AddressLine1
        m_tblContact.AddressLine2 = TortenixAddress1.AddressLine2
        m_tblContact.Town = TortenixAddress1.Town
        m_tblContact.County = TortenixAddress1.County
        m_tblContact.PostCode = TortenixAddress1.PostCode
        m_tblContact.Country = TortenixAddress1.Country

        m_tblContact.ContactName = txtName.Text
        m_tblContact.Email = txtEmail.Text
        m_tblContact.LandLine1 = txtLandline1.Text
        m_tblContact.LandLine2 = txtLandline2.Text
        m_tblContact.FaxNo = txtFax.Text
        m_tblContact.WebSiteURL = txtWebsiteURL.Text
        m_tblContact.BusinessType = cbxBusinessType.Value
        m_tblContact.Individual = False

        m_tblContact.INVAddressLine1 = TortenixAddressInvoice.AddressLine1
        m_tblContact.INVAddressLine2 = TortenixAddressInvoice.AddressLine2
        m_tblContact.INVTown = TortenixAddressInvoice.Town
        m_tblContact.INVCounty = TortenixAddressInvoice.County
        m_tblContact.INVPostCode = TortenixAddressInvoice.PostCode
        m_tblContact.INVCountry = TortenixAddressInvoice.Country
        m_tblContact.INVEmail = txtInvoiceEmail.Text
        m_tblContact.INVTelNo = txtInvoiceTelNo.Text
        m_tblContact.INVFaxNo = txtInvoiceFaxNo.Text

        ' The checkbox decides the final value and overrides the assignment above. Unchecked
        ' stores Nothing even when the hidden combo holds a value.
        If chkBusinessType.Checked = True Then
            m_tblContact.BusinessType = cbxBusinessType.Value
        Else
            m_tblContact.BusinessType = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The single place where an edit marks the card as unsaved.
    ''' </summary>
    Private Sub FormDataChanged()
        Modified = True
    End Sub

    ''' <summary>
    ''' This overload has the event-handler signature so it can be attached with AddHandler, and it
    ''' forwards to the parameterless version.
    ''' </summary>
    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        FormDataChanged()
    End Sub

    ''' <summary>
    ''' Attaches FormDataChanged to every editable field, covering both address controls, so any
    ''' edit sets Modified. The constructor calls it once, after the lookups are filled.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtLandline1.TextChanged, AddressOf FormDataChanged
        AddHandler txtLandline2.TextChanged, AddressOf FormDataChanged
        AddHandler txtFax.TextChanged, AddressOf FormDataChanged
        AddHandler txtWebsiteURL.TextChanged, AddressOf FormDataChanged
        AddHandler TortenixAddress1.Modified, AddressOf FormDataChanged
        AddHandler txtName.TextChanged, AddressOf FormDataChanged
        AddHandler cbxBusinessType.ValueChanged, AddressOf FormDataChanged
        AddHandler chkBusinessType.CheckedChanged, AddressOf FormDataChanged
        AddHandler TortenixAddressInvoice.Modified, AddressOf FormDataChanged
        AddHandler txtInvoiceEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtInvoiceTelNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtInvoiceFaxNo.TextChanged, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' Cancelling Validating keeps focus in the box until ValidHomeTelNoCheck accepts the number.
    ''' </summary>
    Private Sub txtLandLine1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLandline1.Validating
        If ValidHomeTelNoCheck(txtLandline1.Text) = False Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same focus-holding check to the second landline.
    ''' </summary>
    Private Sub txtLandLine2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLandline2.Validating
        If ValidHomeTelNoCheck(txtLandline2.Text) = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the row's Name cell from the bound tblContact. Individuals get Title, FirstName and
    ''' LastName joined by spaces, so "Dr", "A" and "B" give "Dr A B". Organisations get
    ''' ContactName. Writing the cell counts as an edit, so Modified is cleared afterwards.
    ''' </summary>
    Private Sub FormatRelatedContactRow(row As UltraGridRow)
        'Set the category of the row, looking at the flags in tblContact
        'Individual Contact
        With DirectCast(row.ListObject, tblContact)

            If .Individual Then
                row.Cells("Name").Value = .Title & " " & .FirstName & " " & .LastName
            Else
                row.Cells("Name").Value = .ContactName
            End If

        End With
        'Clear the modified flag raised by the format event
        Modified = False

    End Sub
    ''' <summary>
    ''' Each role flag sends its name to exactly one list: the held list if the flag is set,
    ''' otherwise the convert list. Individuals are checked for Creditor, Debtor, Employee, Pupil,
    ''' Teacher and User, and organisations for Centre, Creditor, Debtor and School. For example, an
    ''' organisation with only isDebtor set gives held roles ["Debtor"] and convert options
    ''' ["(Select)", "Centre", "Creditor", "School"].
    ''' </summary>
    Private Sub GetContactCategories()

        'Fill the Provider Contact Categories
        m_listContactCategories = New List(Of String)

        'fill convertTo
        m_listConvertTo = New List(Of String)

        ' Kept first so DisplayData can reset the combo to "(Select)". The role handlers find no
        ' Case for it, so picking it opens nothing.
        m_listConvertTo.Add("(Select)")


        If m_tblContact.Individual Then
            If m_tblContact.isCreditor Then
                m_listContactCategories.Add("Creditor")
            Else : m_listConvertTo.Add("Creditor")
            End If

            If m_tblContact.isDebtor Then
                m_listContactCategories.Add("Debtor")
            Else : m_listConvertTo.Add("Debtor")
            End If

            If m_tblContact.isEmployee Then
                m_listContactCategories.Add("Employee")
            Else : m_listConvertTo.Add("Employee")
            End If

            If m_tblContact.isPupil Then
                m_listContactCategories.Add("Pupil")
            Else : m_listConvertTo.Add("Pupil")
            End If

            If m_tblContact.isTeacher Then
                m_listContactCategories.Add("Teacher")
            Else : m_listConvertTo.Add("Teacher")
            End If

            If m_tblContact.isUser Then
                m_listContactCategories.Add("User")
            Else : m_listConvertTo.Add("User")
            End If
        Else
            If m_tblContact.isCentre Then
                m_listContactCategories.Add("Centre")
            Else : m_listConvertTo.Add("Centre")
            End If

            If m_tblContact.isCreditor Then
                m_listContactCategories.Add("Creditor")
            Else : m_listConvertTo.Add("Creditor")
            End If
            If m_tblContact.isDebtor Then
                m_listContactCategories.Add("Debtor")
            Else : m_listConvertTo.Add("Debtor")
            End If
            If m_tblContact.isSchool Then
                m_listContactCategories.Add("School")
            Else : m_listConvertTo.Add("School")
            End If
        End If

        ' A contact with no roles shows "Contact" so the grid is not empty. No Case in the
        ' double-click handler matches it.
        If m_listContactCategories.Count = 0 Then
            m_listContactCategories.Add("Contact")
        End If

        'Populate bsContactCategories and the datasource of the grid control dgCategories
        bsContactCategories.DataSource = m_listContactCategories
        dgContactCategories.DataSource = bsContactCategories
        ' Columns exist only once the data source is set, so the caption and NoEdit activation are
        ' applied after binding.
        dgContactCategories.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Contact Roles"
        dgContactCategories.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.NoEdit

        'Populate bsConvertTo and the datasource of cbxConvertTo 
        bsConvertTo.DataSource = m_listConvertTo
        cbxConvert.DataSource = bsConvertTo
        cbxConvert.DisplayLayout.Bands(0).ColHeadersVisible = False

    End Sub

    ''' <summary>
    ''' Opens the record card for the double-clicked role, named by the row's string. Unsaved edits
    ''' must be saved first. The user is asked, and the save runs UpdateData, ValidateData and
    ''' UpdateOK in that order. Declining, a validation message or a failed save stops the handler
    ''' before anything opens.
    ''' </summary>
    Private Sub dgContactCategories_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgContactCategories.DoubleClickRow

        'Get the subform to be viewed
        Dim strChild As String = dgContactCategories.ActiveRow.ListObject
        Dim Save As Boolean
        'Check if information has been changed
        If Modified = True Then
            Save = Question("You need to save the Contact before you can view the " & strChild & "'s Record Card. Would you like to save?", "Contact")
            If Save = True Then
                'Save
                UpdateData()
                Dim strError As String = ValidateData()
                If Not String.IsNullOrEmpty(strError) Then
                    ShowErrorMessage(strError, "Contact")
                    Exit Sub
                End If
                If UpdateOK() = False Then Exit Sub
                Modified = False
            Else
                Exit Sub
            End If
        End If

        ' Each role creates a new child form and subscribes UpdateContact, so a save in that form
        ' reloads this card. The WithEvents field keeps the latest instance so FormClosing can
        ' detach it.
        Select Case strChild
            Case "Bank"
                frmBank = New frmBank
                AddHandler frmBank.UpdateContact, AddressOf UpdateContact
                frmBank.Display(m_tblContact.ContactID)
            Case "Centre"
                frmCentre = New frmCentre
                AddHandler frmCentre.UpdateContact, AddressOf UpdateContact
                frmCentre.Display(m_tblContact.ContactID)
            Case "Creditor"
                frmCreditor = New frmCreditor
                AddHandler frmCreditor.UpdateContact, AddressOf UpdateContact
                frmCreditor.Display(m_tblContact.ContactID)
            Case "Debtor"
                ' The Debtor role opens the pupil payer card, passing whether the contact is an
                ' individual.
                frmPupilPayer = New frmPupilPayer(m_tblContact.Individual)
                AddHandler frmPupilPayer.UpdateContact, AddressOf UpdateContact
                frmPupilPayer.Display(m_tblContact.ContactID)
            Case "Employee"
                frmEmployee = New frmEmployee
                AddHandler frmEmployee.UpdateContact, AddressOf UpdateContact
                frmEmployee.Display(m_tblContact.ContactID)
            Case "NTC"
                frmNTC = New frmNTC
                AddHandler frmNTC.UpdateContact, AddressOf UpdateContact
                frmNTC.Display(m_tblContact.ContactID)
            Case "NTD"
                frmNTD = New frmNTD
                AddHandler frmNTD.UpdateContact, AddressOf UpdateContact
                frmNTD.Display(m_tblContact.ContactID)
            Case "Pupil"
                frmPupil = New frmPupil
                AddHandler frmPupil.UpdateContact, AddressOf UpdateContact
                frmPupil.Display(m_tblContact.ContactID)
            Case "School"
                frmSchool = New frmSchool
                AddHandler frmSchool.UpdateContact, AddressOf UpdateContact
                frmSchool.Display(m_tblContact.ContactID)
            Case "Teacher"
                frmTeacher = New frmTeacher
                AddHandler frmTeacher.UpdateContact, AddressOf UpdateContact
                frmTeacher.Display(m_tblContact.ContactID)
            Case "User"

                frmUser = New frmUser
                AddHandler frmUser.UpdateContact, AddressOf UpdateContact
                frmUser.Display(m_tblContact.ContactID)
        End Select

    End Sub

    ''' <summary>
    ''' Raised by UpdateOK after a loaded record is saved.
    ''' </summary>
    Public Event ContactChanged(tblContact As tblContact)
    ''' <summary>
    ''' Raised by UpdateOK after a record first opened as new is saved.
    ''' </summary>
    Public Event ContactCreated(tblContact As tblContact)
    ''' <summary>
    ''' Raised by UpdateOK after every save of a record that is not deleted, together with one of
    ''' the two events above.
    ''' </summary>
    Public Event SchoolContactSave(tblContact As tblContact)

    'Something has changed in another form
    Private Sub UpdateContact()
        ' A child form can raise its event after this card has closed, so a disposed card ignores
        ' it. Otherwise the card reloads from the database by ContactID, discarding unsaved edits,
        ' and ends clean.
        If IsDisposed Then Exit Sub
        Populate(CurDisplayType, m_tblContact.ContactID)
        DisplayData()
        Modified = False
    End Sub

    'Form is closing. Make sure all the
    'handlers are taken away
    Private Sub frmContact_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Child forms hold delegates back to this card through UpdateContact. Each one still
        ' referenced is detached here so it stops calling into a closed card.
        If frmBank IsNot Nothing Then RemoveHandler frmBank.UpdateContact, AddressOf UpdateContact
        If frmCentre IsNot Nothing Then RemoveHandler frmCentre.UpdateContact, AddressOf UpdateContact
        If frmCreditor IsNot Nothing Then RemoveHandler frmCreditor.UpdateContact, AddressOf UpdateContact
        If frmPupilPayer IsNot Nothing Then RemoveHandler frmPupilPayer.UpdateContact, AddressOf UpdateContact
        If frmEmployee IsNot Nothing Then RemoveHandler frmEmployee.UpdateContact, AddressOf UpdateContact
        If frmNTC IsNot Nothing Then RemoveHandler frmNTC.UpdateContact, AddressOf UpdateContact
        If frmNTD IsNot Nothing Then RemoveHandler frmNTD.UpdateContact, AddressOf UpdateContact
        If frmPupil IsNot Nothing Then RemoveHandler frmPupil.UpdateContact, AddressOf UpdateContact
        If frmSchool IsNot Nothing Then RemoveHandler frmSchool.UpdateContact, AddressOf UpdateContact
        If frmTeacher IsNot Nothing Then RemoveHandler frmTeacher.UpdateContact, AddressOf UpdateContact
        If frmUser IsNot Nothing Then RemoveHandler frmUser.UpdateContact, AddressOf UpdateContact
    End Sub

    ''' <summary>
    ''' Runs the function initialisation when the form first loads.
    ''' </summary>
    Private Sub frmContact_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Each field holds the most recent child card opened for that role. FormClosing uses them to
    ''' detach handlers.
    ''' </summary>
    Private WithEvents frmBank As frmBank
    Private WithEvents frmCentre As frmCentre
    Private WithEvents frmCreditor As frmCreditor
    Private WithEvents frmPupilPayer As frmPupilPayer
    Private WithEvents frmEmployee As frmEmployee
    Private WithEvents frmNTC As frmNTC
    Private WithEvents frmNTD As frmNTD
    Private WithEvents frmPupil As frmPupil
    Private WithEvents frmSchool As frmSchool
    Private WithEvents frmTeacher As frmTeacher
    Private WithEvents frmUser As frmUser

    ''' <summary>
    ''' Adds a role by opening the record card named in cbxConvert. It uses the same save-first flow
    ''' and role Cases as the double-click handler. "(Select)" or an empty value matches no Case and
    ''' opens nothing.
    ''' </summary>
    Private Sub btnAddRole_Click(sender As Object, e As EventArgs) Handles btnAddRole.Click
        'Get the subform to be viewed
        Dim strChild As String = cbxConvert.Value
        Dim Save As Boolean
        'Check if information has been changed
        If Modified Then
            Save = Question("You need to save the Contact before you can view the " & strChild & "'s Record Card. Would you like to save?", "Contact")
            If Save = True Then
                'Save
                UpdateData()
                Dim strError As String = ValidateData()
                If Not String.IsNullOrEmpty(strError) Then
                    ShowErrorMessage(strError, "Contact")
                    Exit Sub
                End If
                If UpdateOK() = False Then Exit Sub
                Modified = False
            Else
                Exit Sub
            End If
        End If
        Select Case strChild
            Case "Bank"
                frmBank = New frmBank
                AddHandler frmBank.UpdateContact, AddressOf UpdateContact
                frmBank.Display(m_tblContact.ContactID)
            Case "Centre"
                frmCentre = New frmCentre
                AddHandler frmCentre.UpdateContact, AddressOf UpdateContact
                frmCentre.Display(m_tblContact.ContactID)
            Case "Creditor"
                frmCreditor = New frmCreditor
                AddHandler frmCreditor.UpdateContact, AddressOf UpdateContact
                frmCreditor.Display(m_tblContact.ContactID)
            Case "Debtor"
                frmPupilPayer = New frmPupilPayer(m_tblContact.Individual)
                AddHandler frmPupilPayer.UpdateContact, AddressOf UpdateContact
                frmPupilPayer.Display(m_tblContact.ContactID)
            Case "Employee"
                frmEmployee = New frmEmployee
                AddHandler frmEmployee.UpdateContact, AddressOf UpdateContact
                frmEmployee.Display(m_tblContact.ContactID)
            Case "NTC"
                frmNTC = New frmNTC
                AddHandler frmNTC.UpdateContact, AddressOf UpdateContact
                frmNTC.Display(m_tblContact.ContactID)
            Case "NTD"
                frmNTD = New frmNTD
                AddHandler frmNTD.UpdateContact, AddressOf UpdateContact
                frmNTD.Display(m_tblContact.ContactID)
            Case "Pupil"
                frmPupil = New frmPupil
                AddHandler frmPupil.UpdateContact, AddressOf UpdateContact
                frmPupil.Display(m_tblContact.ContactID)
            Case "School"
                frmSchool = New frmSchool
                AddHandler frmSchool.UpdateContact, AddressOf UpdateContact
                frmSchool.Display(m_tblContact.ContactID)
            Case "Teacher"
                frmTeacher = New frmTeacher
                AddHandler frmTeacher.UpdateContact, AddressOf UpdateContact
                frmTeacher.Display(m_tblContact.ContactID)
            Case "User"
                frmUser = New frmUser
                AddHandler frmUser.UpdateContact, AddressOf UpdateContact
                frmUser.Display(m_tblContact.ContactID)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps only the ribbon tab that fits the selected page visible. Details hides both, while
    ''' Opportunities and Contacts each show their own tab and hide the other.
    ''' </summary>
    Private Sub tcAccount_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcAccount.SelectedTabChanged

        Select Case e.Tab.Key
            Case "Details"
                HideRibbonTab("Opportunity", "Home")
                HideRibbonTab("Contact", "Home")
            Case "Opportunities"
                HideRibbonTab("Contact", "Home")
                ShowRibbonTab("Opportunity", True)
            Case "Contacts"
                HideRibbonTab("Opportunity", "Home")
                ShowRibbonTab("Contact", True)
        End Select

    End Sub

    ''' <summary>
    ''' The contact list gets the click first. Otherwise the opportunity tools are handled here.
    ''' Returning True means the click was handled, and False leaves it to the caller.
    ''' </summary>
    Public Overrides Function ToolBarClick(e As ToolClickEventArgs) As Boolean

        If TortenixContactList1.RibbonToolClick(e) Then
            Return True
        End If

        Select Case e.Tool.Key
            Case "Opportunity_NewOpportunity"
                Dim newOppoitunityForm = New frmOpportunity
                ' When the new form reports an added opportunity, UpdateGrid re-reads the
                ' collection and marks the card modified.
                AddHandler newOppoitunityForm.OppurtunityAdded, AddressOf UpdateGrid
                newOppoitunityForm.Display(m_tblContact, True, False)
                Return True
            Case "Opportunity_RemoveOpportunity"

                ' Is and = have equal precedence and bind left to right, so this reads as
                ' (ActiveRow Is Nothing) = False, which means a row is selected.
                If dgOpportunity.ActiveRow Is Nothing = False Then
                    Dim tblOpportunity As tblOpportunity = CType(dgOpportunity.ActiveRow.ListObject, tblOpportunity)
                    ' The opportunity stays in the collection, marked Deleted.
                    ' RefreshOpportunities filters it out of the grid, and Modified records the
                    ' change as unsaved.
                    tblOpportunity.MarkAllAsDeleted()
                    RefreshOpportunities()
                    Modified = True
                End If
                Return True

            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Called when a child opportunity form adds an opportunity. It rebinds the grid and marks the
    ''' card unsaved.
    ''' </summary>
    Public Sub UpdateGrid()

        RefreshOpportunities()
        Modified = True

    End Sub

    ''' <summary>
    ''' Binds the grid to a fresh list of this contact's opportunities, leaving out those marked
    ''' Deleted. The list is a snapshot, so later changes to the collection show only after another
    ''' call.
    ''' </summary>
    Public Sub RefreshOpportunities()
        bsOpportunity.DataSource = m_tblContact.tblOpportunityByAccountID.Select(Function(_tblOpportunity) _tblOpportunity).Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
    End Sub

    Private Sub TortenixName1_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtlandline2_Validation(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLandline2.Validating

    End Sub

    Private Sub txtLandLine1_Validation(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLandline1.Validating

    End Sub

    Private Sub dgChildContacts_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs)

    End Sub

    ''' <summary>
    ''' Showing the combo follows the checkbox. The change itself also reaches FormDataChanged
    ''' through AddHandlers.
    ''' </summary>
    Private Sub chkBusinessType_CheckedChanged(sender As Object, e As EventArgs) Handles chkBusinessType.CheckedChanged
        cbxBusinessType.Visible = chkBusinessType.Checked
    End Sub

    ''' <summary>
    ''' Edits in the related-contacts list count as unsaved changes to this card.
    ''' </summary>
    Private Sub TortenixContactList1_Modified() Handles TortenixContactList1.Modified
        Modified = True
    End Sub

    ''' <summary>
    ''' Opens the opportunity card for the double-clicked row, keyed by the row's Opportunity cell
    ''' value.
    ''' </summary>
    Private Sub dgOpportunity_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles dgOpportunity.DoubleClickRow
        Dim tblOpportunity As New tblOpportunity

        Using Oppurtunity As New Opportunity(ConnectionKey)
            tblOpportunity = Oppurtunity.GetOpportunity(e.Row.Cells("Opportunity").Value)
        End Using

        Dim frmOpportunity As New frmOpportunity
        frmOpportunity.Display(e.Row.Cells("Opportunity").Value)

    End Sub
End Class
